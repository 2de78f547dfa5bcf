' Adds the custom update path, grid and field formatting helpers, and the event handlers to the
' materials maintenance form. When cmb_Campos names the IBS/CBS classification field, rows ticked
' in the X_ATUALIZAR column of dgv_Pesquisa are turned into material codes and sent to the IBS/CBS
' service, together with an exception value fetched from generic BigData data. That service is
' resolved in the Load handler, so the import works only after Load has completed without an
' exception before that step. Toolbar buttons replay configured shortcut keys through SendKeys, so
' the form's KeyDown handler does the actual work. The brand and classification boxes open lookups
' and validate codes against the database.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.IntegracaoBigData.Entidades.DadosGenerico
Imports Mivorio.Empresarial.IntegracaoBigData.Entidades.DeskManager
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Integracoes.BigData
Imports Mivorio.Empresarial.Negocios.Servicos.Interfaces
Imports nMivorio.Tools
Imports nMivorio.Tools.MetodosExtensao

Partial Public Class frm_Materiais_Manutencao
    Inherits System.Windows.Forms.Form

#Region "DECLARACAO"

#End Region

#Region "PROCEDIMENTO"

#Region "SubAtualizacoesPersonalizadas"

    ''' <summary>
    ''' Picks a special routine by the field chosen in cmb_Campos. Only the IBS/CBS classification
    ''' option has one, and its result is passed back; any other field text returns True without
    ''' doing any work here.
    ''' </summary>
    Private Function IsAtualizacaoPersonalizadaProcessada() As Boolean

        Select Case cmb_Campos.Text
            Case "DETALHAMENTO CLASSIFICAÇÃO TRIBUTÁRIA IBS/CBS"
                Return ImportarClassificacoesTributariasMateriaisSelecionadosApiBigDataNcm()

            Case Else
                Return True
        End Select

    End Function

    ''' <summary>
    ''' Overwrites the IBS/CBS classifications of the ticked materials with data from the BigData
    ''' NCM import. Returns False if the user declines the confirmation or the service reports
    ''' failure. The button is locked and the loading indicator is shown only after the user
    ''' confirms, so declining leaves the UI untouched.
    ''' </summary>
    Private Function ImportarClassificacoesTributariasMateriaisSelecionadosApiBigDataNcm() As Boolean

        Try

            If Not Funcoes.MsgBoxYesNo($"Deseja prosseguir com a importação dos dados?{vbNewLine}Atenção! As classificações tributárias IBS/CBS dos materiais selecionados serão sobrescritas!", Nothing) Then Return False

            Call TravarBotaoExibirLoading(btn_Executar, True, True)
            Call Atualizar_Menu_Status("Aguarde... Importando dados.")

            ' Reads CD_MATERIAL from each ticked row and converts it to an integer, keeping grid
            ' order. For example, ticked rows with codes 15 and 230 give the list {15, 230}. A row
            ' whose cell is null fails at ToString, and the exception goes to the Catch block.
            Dim codigosMateriais = ObterRegistrosSelecionadosGrid().ConvertAll(Function(x) x.Cells("CD_MATERIAL").Value.ToString().ToInt())

            Dim servico = _materialClassificacaoTributariaIbsCbsServico

            ' The null-conditional chain passes Nothing as the exception value in several cases:
            ' when the generic data lookup returns nothing, when it has no Dados, or when Dados is
            ' empty, because FirstOrDefault then yields Nothing. So the import still runs without
            ' an exception list.
            Dim metodoServico = servico.ImportarDadosApiBigDataNcm(codigosMateriais, New BigDataServico().BuscarDadoGenerico("TABELANCMRELACIBSCBS_EXCECAO")?.Dados?.FirstOrDefault()?.Valor)

            ' Unlocks the button and stops loading before the response is checked. The early
            ' Return False below therefore does not leave the form stuck in the loading state.
            Call TravarBotaoExibirLoading(btn_Executar)

            ' An empty control dictionary is passed, so there are no specific controls to attach
            ' the service's messages to.
            If Not IsSucessoRespostaServico(metodoServico, New Dictionary(Of String, Control), True) Then Return False

            Call Atualizar_Menu_Status("Pronto.")

        Catch ex As Exception
            ' Restores the button and loading state before the error is reported, mirroring the
            ' normal path.
            Call TravarBotaoExibirLoading(btn_Executar)
            Call TratarException(ex, MethodBase.GetCurrentMethod().Name, "")
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Returns every grid row, including the placeholder new row, as a list.
    ''' </summary>
    Private Function ObterRegistrosGrid() As List(Of DataGridViewRow)
        Return dgv_Pesquisa.Rows.OfType(Of DataGridViewRow)().ToList()
    End Function

    ''' <summary>
    ''' A row counts as selected only if it is not the new-row placeholder and its X_ATUALIZAR cell
    ''' is true. A null checkbox value is replaced by False before conversion, so unticked or
    ''' never-touched rows are excluded.
    ''' </summary>
    Private Function ObterRegistrosSelecionadosGrid() As List(Of DataGridViewRow)
        Return ObterRegistrosGrid().Where(Function(x) Not x.IsNewRow AndAlso Convert.ToBoolean(If(x.Cells("X_ATUALIZAR").Value, False))).ToList()
    End Function

#End Region

    ''' <summary>
    ''' Called with no flags, it re-enables the button and ends the loading display. Called with
    ''' (True, True), it disables the button, clears the error provider messages and starts loading.
    ''' The two flags are independent, so other combinations are possible.
    ''' </summary>
    Private Sub TravarBotaoExibirLoading(ByVal botao As ToolStripButton, Optional ByVal isTravarBotao As Boolean = False, Optional isExibirLoading As Boolean = False)

        botao.Enabled = Not isTravarBotao

        If isExibirLoading Then
            Call LimparMensagensProvider()
            Call Loading_Inicia(False)
        Else
            Call Loading_Fim(False)
        End If

    End Sub

    ''' <summary>
    ''' Appends a CST/nature change log row for one material in the current company. The DADO_NOVO
    ''' of the newest existing log row (highest CD_ID) becomes the new row's DADO_ANTIGO, which
    ''' chains each change to the previous one. Failures are shown as a message box and are not
    ''' raised to the caller.
    ''' </summary>
    Private Function GravarCstNaturezaMaterial(ByVal codigoProduto As Integer)

        Try

            Dim dadoAntigo = retornarValorConsulta(Of String)($"SELECT TOP (1) DADO_NOVO FROM TBL_LOG_CST_NATUREZA WHERE CODIGO_MATERIAL = {codigoProduto}  AND CODIGO_EMPRESA = {Codigo_Empresa} ORDER BY CD_ID DESC ", "", False)

            Dim cstLogComando As New StringBuilder()

            cstLogComando.AppendLine("INSERT INTO TBL_LOG_CST_NATUREZA (DATA_ALTERACAO, DADO_ANTIGO, DADO_NOVO, CODIGO_MATERIAL, CODIGO_EMPRESA) VALUES ")
            ' Single quotes are doubled so text such as O'Neil becomes O''Neil and stays inside
            ' the SQL literal. The alteration date is taken from txtDataAlteracao in universal
            ' format, and the new value from txt_Para.
            cstLogComando.AppendLine($"('{DateMivorio.FormatarDataUniversal(txtDataAlteracao.Text)}', '{Replace(dadoAntigo, "'", "''")}', '{Replace(txt_Para.Text, "'", "''")}', {codigoProduto}, {Codigo_Empresa})")

            CnBanco.Execute(cstLogComando.ToString)

        Catch ex As Exception
            MsgBox("Ocorreu um problema ao gravar a cst do produto.", MsgBoxStyle.Information, "Atenção")
        End Try

    End Function

    ''' <summary>
    ''' Sets header alignment on designer columns: monetary, margin and percentage columns go right,
    ''' and flags and codes go centre. If any named column is missing, Columns returns Nothing and
    ''' the resulting exception skips every remaining line, including the AutoGenerateColumns
    ''' setting.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Pesquisa.Columns("VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_VENDA_DOIS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_CUSTO_GERENCIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_CUSTO_FINAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_CUSTO_REPOSICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_CUSTO_MEDIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("PR_MARGEM_SEM_CUSTO_FINAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("PR_MARGEM_SEM_CUSTO_MEDIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_PERCENTUAL_COMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa.Columns("X_ATUALIZAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_GENERO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_SITTRIBUTARIA_ECF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("AL_ICMS_DENTRO_UF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("CD_SUBGRUPO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_PERCENTUAL_RED_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("DS_ATIVO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_CLASSIFICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_LUCRO_ESTIMADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_LUCRO_MINIMO_ESTIMADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With automatic column generation off, binding a data source will not add columns
            ' beyond the ones aligned above.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalizes txt_Para only when the target field's type (Tipo_Dados) is decimal or numeric.
    ''' Other types leave the text as typed.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' Lets the status bar repaint before formatting continues on the UI thread.
            Application.DoEvents()

            Select Case Tipo_Dados
                Case "decimal", "numeric"
                    ' Non-numeric input is replaced with zero so the Format calls below always
                    ' receive a number.
                    If Not IsNumeric(txt_Para.Text) Then
                        txt_Para.Text = 0
                    End If

                    Select Case cmb_Campos.Text
                        Case "% LUCRO ESTIMADO", "% LUCRO MÍNIMO ESTIMADO", "ESTOQUE MÍNIMO", "ESTOQUE MÁXIMO"
                            ' These four fields keep five decimal places with digit grouping. For
                            ' example, 1234.5 shows as 1,234.50000 with the current culture's
                            ' separators; other numeric fields use the "Standard" named format.
                            txt_Para.Text = Format(CDbl(txt_Para.Text), "#,#####0.00000")
                        Case Else
                            txt_Para.Text = Format(txt_Para.Text, "Standard")
                    End Select

            End Select

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "EVENTOS"

    Private Sub frm_Materiais_Manutencao_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' Hands the closing form to Libera_Form.
            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the configured shortcut codes to actions, each only when Shift is not held. The checks
    ''' are independent; only the table-information key exits early after running.
    ''' </summary>
    Private Sub frm_Materiais_Manutencao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Localizar()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TMP_MATERIAIS_MANUTENCAO", "")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form is passed to Enter_Tab.
    ''' </summary>
    Private Sub frm_Materiais_Manutencao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the configured search key as a keystroke in SendKeys brace syntax, so the same path as
    ''' pressing the key is followed. The other toolbar buttons below work the same way with their
    ''' own key codes.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order of steps matters. Permissions, menu hints, images, configuration and header
    ''' alignment are applied first. Then this user's rows in TMP_MATERIAIS_MANUTENCAO are deleted
    ''' so each session starts empty. Finally the IBS/CBS service is resolved; if an earlier step
    ''' throws, the service field is left unset.
    ''' </summary>
    Private Sub frm_Materiais_Manutencao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            Alinha_Header()
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            Dim tb_Configuracao_Padrao_Sistema As New DataSet
            tb_Configuracao_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()
            ' The price-change reason flag is read from the first configuration row only, and only
            ' when the dataset has a table with at least one row. Otherwise it keeps its previous
            ' value.
            If tb_Configuracao_Padrao_Sistema.Tables.Count > 0 Then
                If tb_Configuracao_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                    X_Informar_Motivo_Alteracao_Preco_Venda = tb_Configuracao_Padrao_Sistema.Tables(0).Rows(0)("X_INFORMAR_MOTIVO_ALTERACAO_PRECO_VENDA").ToString
                End If
            End If
            pnlDataAlteracao.Visible = False

            ' Resolves the IBS/CBS classification service from the Ninject kernel.
            ' ImportarClassificacoesTributariasMateriaisSelecionadosApiBigDataNcm reads it from
            ' this field.
            _materialClassificacaoTributariaIbsCbsServico = IoC.Kernel.Get(Of IMaterialClassificacaoTributariaIbsCbsServico)()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Execute only delegates to Atualiza_Tabela_Temporaria with False.
    ''' </summary>
    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click

        Call Atualiza_Tabela_Temporaria(False)

    End Sub

    ''' <summary>
    ''' Despite the NrDocumento names, these handlers are bound through Handles to the initial and
    ''' final product code boxes.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodProduto_Inicial.GotFocus
        ComFocus(Me, txt_CodProduto_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodProduto_Inicial.KeyPress
        ' The character code returned by NumerosP replaces the typed character, which lets it
        ' filter keys in this box.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodProduto_Inicial.LostFocus
        SemFocus(Me, txt_CodProduto_Inicial, 1)
    End Sub

    ''' <summary>
    ''' After a real code is entered, copies it to the final code so the range defaults to that
    ''' single product. This is skipped while the box still holds the txt_DescCampo text.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CodProduto_Inicial.Validating
        If Not txt_CodProduto_Inicial.Text = txt_DescCampo Then
            txt_CodProduto_Final.Text = txt_CodProduto_Inicial.Text
        End If
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodProduto_Final.GotFocus
        ComFocus(Me, txt_CodProduto_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodProduto_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodProduto_Final.LostFocus
        SemFocus(Me, txt_CodProduto_Final, 1)
    End Sub

    Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Código da Marca.", 1)
    End Sub

    Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            ' The configured lookup key opens the same brand search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks a numeric brand code against active brands. If none matches, an error icon is shown
    ''' and e.Cancel keeps focus in the box; a match fills lbl_Marca and clears the error.
    ''' Non-numeric text, including empty, clears both the label and the error without querying.
    ''' </summary>
    Private Sub txt_Marca_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Marca.Validating
        Try
            If txt_Marca.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Marca.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                Application.DoEvents()
                Dim Ts_Marca As New Recordset, Selects As String
                With Ts_Marca
                    .ActiveConnection = CnBanco
                    ' A client-side cursor lets RecordCount report the real row count, which the
                    ' zero check below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Selects = "SELECT DS_MARCA" & _
                              " FROM DBO.TBL_MATERIAIS_MARCA" & _
                              " WHERE CD_MARCA = " & txt_Marca.Text & _
                              " AND (X_ATIVO = 1)"
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Ts_Marca, Selects)
                    Selects = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhuma Marca com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Ts_Marca = Nothing
            Else
                lbl_Marca.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Marca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Marca.Click
        Try

            ' Tags the lookup with this form's name plus "_Marca" before the standard search form
            ' opens over the brand list.
            frm_Nome = Me.Name & "_Marca"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Classificacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao.GotFocus
        ' The classification box follows the same focus, lookup-key and character-filter pattern
        ' as the brand box, using Numeros for key filtering.
        ComFocus(Me, txt_Classificacao, "Código da Classificação do Material.", 1)
    End Sub

    Private Sub txt_Classificacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao.LostFocus
        SemFocus(Me, txt_Classificacao, 1)
    End Sub

    Private Sub txt_Classificacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Classificacao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Classificacao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Classificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

End Class
