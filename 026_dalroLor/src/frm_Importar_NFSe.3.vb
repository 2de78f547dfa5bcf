' Imports NFS-e service invoices and turns them into billing notes, either from XML files in a
' chosen folder for a city and layout or from the Zen integration over a date range. Both sources
' fill _listaNfseImportacao, which backs dgvNfse, and PesquisarDadosItensImportar then flattens
' every note's items into _listaNfseImportacaoItens after resolving each item's system service
' code. ImportarDados takes the checked grid rows by Id, drops duplicate notes, generates the
' billing notes, then retained taxes and then the financial entries, in that order. The text-box
' handlers share one pattern: a numeric key filter, a lookup key (Variaveis.Cd_Campo_Pesq), focus
' highlighting and a Validating check that fills a description label.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text
Imports ADODB
Imports VelmeZa.Utils.Enums
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD.ModuloBiblioteca
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseFaturamento
Imports Mivorio.Empresarial.Dominio.Enumeradores
Imports Mivorio.Empresarial.Dominio.MensagensPadrao
Imports Mivorio.Empresarial.Infraestrutura
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen
Imports Mivorio.Empresarial.Servico.ImportacaoNfseNotaFaturamento.ImportacaoNFSeNotaFaturamento

Partial Public Class frm_Importar_NFSe
    Inherits System.Windows.Forms.Form

#Region "Variáveis Globais"

#End Region

#Region "Eventos Button"

    ''' <summary>
    ''' Also reached from txtObra_KeyDown when the lookup key is pressed, so sender may be the text
    ''' box rather than the button.
    ''' </summary>
    Private Sub btnObra_Click(sender As Object, e As EventArgs) Handles btnObra.Click
        PesquisarObra()

    End Sub

#End Region

#Region "Eventos CheckBox"

    ''' <summary>
    ''' One handler serves both combo boxes, so a change in either the service-import option or the
    ''' layout re-evaluates which service registration fields are visible.
    ''' </summary>
    Private Sub cmb_ImportarServicos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _
        cmb_ImportarServicos.SelectedIndexChanged, cmbLayout.SelectedIndexChanged

        AlternarVisibilidadeCadastroServico()

    End Sub

#End Region

#Region "Eventos DataGrid"

    Private Sub dgvNfse_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvNfse.CellDoubleClick

        Try
            ' Header cells report RowIndex -1, so double-clicking a header does nothing.
            If e.RowIndex < 0 Then Exit Sub

            Dim indiceSelecionado As Integer = e.RowIndex
            Dim linha As DataGridViewRow = dgvNfse.Rows(indiceSelecionado)

            ' The clicked row is passed as a whole; after CadastrarCliente returns, the same index
            ' is reselected and scrolled into view, and the bounds check skips this if the grid
            ' now has fewer rows.
            CadastrarCliente(linha)

            If indiceSelecionado >= 0 AndAlso indiceSelecionado < dgvNfse.Rows.Count Then
                dgvNfse.ClearSelection()
                dgvNfse.Rows(indiceSelecionado).Selected = True
                dgvNfse.FirstDisplayedScrollingRowIndex = indiceSelecionado
            End If

        Catch ex As Exception
            TratarErro(ex, Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    Private Sub dgvNfse_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvNfse.EditingControlShowing
        ' Only the column at index 2 gets upper-case typing, and the cast expects its editing
        ' control to be a TextBox.
        If dgvNfse.CurrentCell.ColumnIndex = 2 Then
            Dim textBox = CType(e.Control, TextBox)
            textBox.CharacterCasing = CharacterCasing.Upper
        End If

    End Sub

    Private Sub dgvNfse_SelectionChanged(sender As Object, e As EventArgs) Handles dgvNfse.SelectionChanged
        ' Any selection change redraws the item grid, so the items shown follow the current note
        ' row.
        AtualizarGridItens()

    End Sub

#End Region

#Region "Eventos Funcionalidade Timer "

    Private Sub timerPesquisaZen_Tick(sender As Object, e As EventArgs) Handles timerPesquisaZen.Tick

        ' Ticks only while the stopwatch started by ExecutarConsultaFendaNor is running.
        AtualizarCronometro()

    End Sub

#End Region

#Region "Eventos MaskedTextBox"

    Private Sub txt_dataFinalZen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_dataFinalZen.KeyPress

        ' The typed character is replaced with the character whose code Funcoes.Numeros returns
        ' for it; every numeric field here uses the same filter.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_dataFinalZen_Validating(sender As Object, e As CancelEventArgs) Handles txt_dataFinalZen.Validating

        ' The final date is validated together with the initial date as a period, whereas the
        ' initial date alone only gets a single-date check.
        ValidarPeriodoDeDatas(txt_dataInicialZen, txt_dataFinalZen, e)

    End Sub

    Private Sub txt_dataInicialZen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_dataInicialZen.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_dataInicialZen_Validating(sender As Object, e As CancelEventArgs) Handles txt_dataInicialZen.Validating

        ValidarCampoData(txt_dataInicialZen, e)

    End Sub

#End Region

#Region "Eventos TextBox Segundo Grid"

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown

        ' Variaveis.Cd_Campo_Pesq is the key code that opens the lookup for each field in these
        ' regions.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            PesquisarSubGrupoServico()
        End If

    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_SubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubGrupo.Validating

        ValidarCampoSubGrupo(e)

    End Sub

    Private Sub txt_TipoServico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TipoServico.KeyDown

        ' -> Validando a Combinação de Teclas Permitidadas.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            PesquisarTipoServico()
        End If

    End Sub

    Private Sub txt_TipoServico_Validating(sender As Object, e As CancelEventArgs) Handles txt_TipoServico.Validating

        ValidarCampoTipoServico(e)

    End Sub

    Private Sub txt_Unidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Unidade.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            PesquisarUnidadeServico()
        End If

    End Sub

    Private Sub txt_Unidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Unidade.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Unidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Unidade.Validating

        ValidarCampoUnidade(e)

    End Sub

#End Region

#Region "Eventos TextBox Terceiro Grid"

    Private Sub txtCarteira_GotFocus(sender As Object, e As EventArgs) Handles txtCarteira.GotFocus

        ' ComFocus and SemFocus are paired on GotFocus and LostFocus with the same control and the
        ' value 1; the caption passed here is used only on entry.
        ComFocus(Me, txtCarteira, "Carteira", 1)

    End Sub

    Private Sub txtCarteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCarteira.KeyDown

        ' -> Validando a Combinação de Teclas Permitidadas.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            PesquisarCarteira()
        End If

    End Sub

    Private Sub txtCarteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCarteira.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtCarteira_LostFocus(sender As Object, e As EventArgs) Handles txtCarteira.LostFocus

        SemFocus(Me, txtCarteira, 1)

    End Sub

    Private Sub txtCarteira_Validating(sender As Object, e As CancelEventArgs) Handles txtCarteira.Validating

        ValidarCampoCarteira(e)

    End Sub

#End Region

#Region "Eventos TextBox Quarto Grid"

    Private Sub txtCidade_GotFocus(sender As Object, e As EventArgs) Handles txtCidade.GotFocus

        ComFocus(Me, txtCidade, "Cidade", 1)

    End Sub

    Private Sub txtCidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCidade.KeyDown

        ' -> Validando a Combinação de Teclas Permitidadas.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            PesquisarCidade()
        End If

    End Sub

    Private Sub txtCidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCidade.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtCidade_LostFocus(sender As Object, e As EventArgs) Handles txtCidade.LostFocus

        SemFocus(Me, txtCidade, 1)

    End Sub

    Private Sub txtCidade_Validating(sender As Object, e As CancelEventArgs) Handles txtCidade.Validating

        ValidarCampoCidade(e)

    End Sub

    Private Sub txtFormaPagamento_GotFocus(sender As Object, e As EventArgs) Handles txtFormaPagamento.GotFocus

        ComFocus(Me, txtFormaPagamento, "Forma de Pagamento", 1)

    End Sub

    Private Sub txtFormaPagamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFormaPagamento.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            PesquisarFormaPagamento()
        End If

    End Sub

    Private Sub txtFormaPagamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFormaPagamento.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtFormaPagamento_LostFocus(sender As Object, e As EventArgs) Handles txtFormaPagamento.LostFocus

        SemFocus(Me, txtFormaPagamento, 1)

    End Sub

    Private Sub txtFormaPagamento_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamento.Validating
        ValidarCampoFormaPagamento(e)
    End Sub

    Private Sub txtNaturezaEstoque_GotFocus(sender As Object, e As EventArgs) Handles txtNaturezaEstoque.GotFocus

        ComFocus(Me, txtNaturezaEstoque, "Natureza de Estoque", 1)

    End Sub

    Private Sub txtNaturezaEstoque_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNaturezaEstoque.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            PesquisarNaturezaEstoque()
        End If

    End Sub

    Private Sub txtNaturezaEstoque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNaturezaEstoque.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtNaturezaEstoque_LostFocus(sender As Object, e As EventArgs) Handles txtNaturezaEstoque.LostFocus

        SemFocus(Me, txtNaturezaEstoque, 1)

    End Sub

    Private Sub txtNaturezaEstoque_Validating(sender As Object, e As CancelEventArgs) Handles txtNaturezaEstoque.Validating

        ValidarCampoNaturezaEstoque(e)

    End Sub

    Private Sub txtServico_GotFocus(sender As Object, e As EventArgs) Handles txtServico.GotFocus

        ComFocus(Me, txtServico, "Serviço", 1)

    End Sub

    Private Sub txtServico_KeyDown(sender As Object, e As KeyEventArgs) Handles txtServico.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            PesquisarServico()
        End If

    End Sub

    Private Sub txtServico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtServico.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtServico_LostFocus(sender As Object, e As EventArgs) Handles txtServico.LostFocus

        SemFocus(Me, txtServico, 1)

    End Sub

    Private Sub txtServico_Validating(sender As Object, e As CancelEventArgs) Handles txtServico.Validating

        ValidarCampoServico(e)

    End Sub

    Private Sub txtContaGerencial_GotFocus(sender As Object, e As EventArgs) Handles txtContaGerencial.GotFocus
        ComFocus(Me, txtContaGerencial, "Conta Gerencial", 1)
    End Sub

    Private Sub txtContaGerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaGerencial.KeyDown
        If (e.KeyCode = Variaveis.Cd_Campo_Pesq) Then
            ' For Conta Gerencial, Centro de Custo and Obra, the lookup key calls the button's
            ' Click handler directly, passing the text box and the KeyEventArgs as sender and e.
            btnContaGerencial_Click(sender, e)
        End If
    End Sub

    Private Sub txtContaGerencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContaGerencial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtContaGerencial_LostFocus(sender As Object, e As EventArgs) Handles txtContaGerencial.LostFocus
        SemFocus(Me, txtContaGerencial, 1)
    End Sub

    ''' <summary>
    ''' Looks up the account description and, if present, the account's default cost center; e is
    ''' never cancelled, so focus can leave while an error icon is shown.
    ''' </summary>
    Private Sub txtContaGerencial_Validating(sender As Object, e As CancelEventArgs) Handles txtContaGerencial.Validating
        ' IsNumeric accepts text such as "1.5", but Long.TryParse with NumberStyles.Integer
        ' rejects it. Such text skips the query, and the label cleared below makes it not found.
        If IsNumeric(txtContaGerencial.Text) Then
            ' DoEvents lets the status bar repaint before the blocking database query.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
            Application.DoEvents()

            Dim codigoContaGerencial As Long
            ' Cleared before the lookup so that an empty label afterwards means "not found".
            lblContaGerencial.Text = String.Empty

            If Long.TryParse(txtContaGerencial.Text, NumberStyles.Integer, CultureInfo.InvariantCulture, codigoContaGerencial) Then
                Dim Str_ContaGerencial = New StringBuilder

                Str_ContaGerencial.Append("SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL ")
                ' Example: text "0042" parses to 42, giving WHERE CD_CONTA_GERENCIAL = 42 AND
                ' CD_EMPRESA = <current company> AND X_ATIVO = 1; only active accounts of the
                ' current company match.
                Str_ContaGerencial.Append(String.Format("WHERE CD_CONTA_GERENCIAL = {0} AND CD_EMPRESA = {1} AND X_ATIVO = 1", codigoContaGerencial.ToString(CultureInfo.InvariantCulture), Codigo_Empresa))

                Dim Rst_ContaGerencial As New ADODB.Recordset
                Rst_ContaGerencial.Open(Str_ContaGerencial.ToString(), CnBanco, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                If Rst_ContaGerencial.EOF = False Then
                    lblContaGerencial.Text = CStr(Rst_ContaGerencial.Fields("DS_CONTA_GERENCIAL").Value)

                    ' The cost center code and description are overwritten only when the account
                    ' supplies them; otherwise whatever the user already typed stays in place.
                    If IsNumeric(Rst_ContaGerencial.Fields("CD_CENTRO_CUSTO").Value) Then
                        txtCentroCusto.Text = CStr(Rst_ContaGerencial.Fields("CD_CENTRO_CUSTO").Value)
                    End If

                    If IsDBNull(Rst_ContaGerencial.Fields("DS_CENTRO_CUSTO").Value) = False Then
                        lblCentroCusto.Text = CStr(Rst_ContaGerencial.Fields("DS_CENTRO_CUSTO").Value)
                    End If
                End If
                ' The recordset is opened and closed only inside the successful-parse branch.
                Rst_ContaGerencial.Close()
            End If

            If String.IsNullOrEmpty(lblContaGerencial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "Nenhum(a) Conta Gerencial encontrado(a) com este código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Else
            ' Reached for empty text and for non-numeric text such as "abc"; only empty text on a
            ' mandatory field gets a message, and "abc" passes silently.
            If _contaGerencialObrigatorio AndAlso String.IsNullOrWhiteSpace(txtContaGerencial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "O campo Conta Gerencial é obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub txtCentroCusto_GotFocus(sender As Object, e As EventArgs) Handles txtCentroCusto.GotFocus
        ComFocus(Me, txtCentroCusto, "Centro de Custo", 1)
    End Sub

    Private Sub txtCentroCusto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCentroCusto.KeyDown
        If (e.KeyCode = Variaveis.Cd_Campo_Pesq) Then
            btnCentroCusto_Click(sender, e)
        End If
    End Sub

    Private Sub txtCentroCusto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCentroCusto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCentroCusto_LostFocus(sender As Object, e As EventArgs) Handles txtCentroCusto.LostFocus
        SemFocus(Me, txtCentroCusto, 1)
    End Sub

    Private Sub txtCentroCusto_Validating(sender As Object, e As CancelEventArgs) Handles txtCentroCusto.Validating
        Dim codigoCentroCusto As Long
        ' Example: "15" gives "15"; "" or "x" gives the literal NULL, so the query compares
        ' CD_CENTRO_CUSTO = NULL, which under standard SQL comparison matches no row.
        Dim valorCentroCusto As String = If(Long.TryParse(txtCentroCusto.Text, NumberStyles.Integer, CultureInfo.InvariantCulture, codigoCentroCusto),
                                            codigoCentroCusto.ToString(CultureInfo.InvariantCulture), "NULL")
        Dim Query = $"SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = {valorCentroCusto} AND CD_EMPRESA = {Codigo_Empresa} AND X_ATIVO = 1"
        ' The last argument decides whether an empty Centro de Custo is reported as required.
        ValidarCampoGenerico(txtCentroCusto, lblCentroCusto, e, Query, "Centro de Custo", _centroCustoObrigatorio)
    End Sub

    Private Sub txtObra_GotFocus(sender As Object, e As EventArgs) Handles txtObra.GotFocus
        ComFocus(Me, txtObra, "Obra", 1)
    End Sub

    Private Sub txtObra_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObra.KeyDown
        If (e.KeyCode = Variaveis.Cd_Campo_Pesq) Then
            btnObra_Click(sender, e)
        End If
    End Sub

    Private Sub txtObra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObra.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtObra_LostFocus(sender As Object, e As EventArgs) Handles txtObra.LostFocus
        SemFocus(Me, txtObra, 1)
    End Sub

    Private Sub txtObra_Validating(sender As Object, e As CancelEventArgs) Handles txtObra.Validating
        Dim Query = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = {0}"
        ' Obra is passed as never mandatory, so an empty field is only checked for existence by
        ' ValidarCampoGenerico.
        ValidarCampoGenerico(txtObra, lblObra, e, Query, "Obra", False)
    End Sub

#End Region

#Region "Métodos Locais - FendaNor"

    ''' <summary>
    ''' Runs the Zen query only after field validation, a long-period confirmation and a final
    ''' yes/no prompt; declining either prompt exits without changing the list.
    ''' </summary>
    Private Sub ExecutarConsultaFendaNor()

        Try

            If Not ValidarCamposConsultaZen() Then
                Exit Sub
            End If

            ' Implicit String-to-Date conversion uses the current culture and relies on
            ' ValidarCamposConsultaZen having accepted both texts.
            Dim dataInicial As Date = txt_dataInicialZen.Text
            Dim dataFinal As Date = txt_dataFinalZen.Text

            If Not ConfirmarConsultaLonga(dataInicial, dataFinal) Then
                Exit Sub
            End If

            If MsgBox("Deseja Realizar a Pesquisa na FendaNor?", MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Question +
                      MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                ' The timer starts only after both confirmations. ImportarXmlsViaFendaNor stops it
                ' on an empty result or an error, but not on success.
                IniciarCronometro()

                ImportarXmlsViaFendaNor(dataInicial, dataFinal)
            End If

        Catch ex As Exception
            TratarErro(ex, Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the NFS-e module first, then loads notes and, only when at least one was found, their
    ''' items; Finally ends the loading screen even after an error.
    ''' </summary>
    Private Sub ExecutarPesquisaPrincipal()

        If ValidarModuloNfseHabilitado() Then

            Loading_Inicia(False)
            Application.DoEvents()

            Try

                ' PesquisarDadosImportar checks the module again and clears the note list before
                ' reloading.
                PesquisarDadosImportar()

                If _listaNfseImportacao.Count > 0 Then
                    PesquisarDadosItensImportar()
                End If

            Catch ex As Exception
                TratarErro(ex, Reflection.MethodBase.GetCurrentMethod().Name)
            Finally
                Loading_Fim(False)
            End Try
        End If
    End Sub

    Private Sub ImportarDados()

        Try

            Loading_Inicia(False)
            Application.DoEvents()

            ' Commits any pending checkbox edit so the cell values read below include the last
            ' click.
            dgvNfse.EndEdit()

            Dim lista = New List(Of NfseImportacao)()

            For Each linhaGrid As DataGridViewRow In dgvNfse.Rows
                Dim cell = CType(linhaGrid.Cells("Selecionar"), DataGridViewCheckBoxCell)

                ' Rows whose checkbox is Nothing or False are skipped.
                If cell.Value IsNot Nothing AndAlso CBool(cell.Value) = True Then
                    ' Each checked row's Id is matched to the first note with that Id; example:
                    ' checked ids 10 and 12 give a list of those two notes in grid order, and an
                    ' Id with no matching note adds nothing.
                    Dim idNota = CLng(linhaGrid.Cells("Id").Value)
                    For Each nota In _listaNfseImportacao
                        If nota.Id = idNota Then
                            lista.Add(nota)
                            Exit For
                        End If
                    Next
                End If
            Next

            If lista.Count = 0 Then
                MsgBox("Nenhuma nota foi selecionada para importação.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' Stops the whole import if the selection fails validation, before duplicates are
            ' considered.
            If Not ValidarDadosParaImportacao(lista) Then
                Exit Sub
            End If

            Dim listaSemDuplicadas = New List(Of NfseImportacao)()

            ' Example: three notes selected with one flagged NotaDuplicada, two are imported; if
            ' all three are flagged, the message below is shown and nothing is generated.
            For Each nota In lista
                If Not nota.NotaDuplicada Then
                    listaSemDuplicadas.Add(nota)
                End If
            Next

            If listaSemDuplicadas.Count = 0 Then
                MsgBox("Todas as notas selecionadas já existem no sistema e não serão importadas novamente.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            Dim dadosImportacao = ConstruirDadosImportacao()

            Dim servicoImportacao = New ImportacaoNFSeNotaFaturamento()

            ' The module code is derived from the city code in txtCidade, the same field used to
            ' read the XML files.
            Dim codigoModulo = ObterCodigoModuloNfse(txtCidade.Text)

            ' Notes are generated first, then retained taxes, then financial entries; a financial
            ' failure leaves the generated notes in place, which the warning message states.
            Dim listaNotasGeradas = servicoImportacao.GerarNotasFaturamento(listaSemDuplicadas, dadosImportacao, codigoModulo)
            GerarImpostosRetidosAutomaticamente(listaNotasGeradas)

            If Not GerarFinanceiroParaNotasImportadas(listaNotasGeradas, dadosImportacao) Then
                MsgBox("A nota de faturamento foi importada, mas o financeiro não foi concluído. Verifique a mensagem apresentada e tente novamente após corrigir a configuração.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If listaNotasGeradas.Count > 0 Then
                ' The first generated note is stored in Codigo_Pesquisado before the form closes;
                ' if no note was generated, the form stays open with no message.
                Codigo_Pesquisado = listaNotasGeradas(0)
                MsgBox($"{listaNotasGeradas.Count} nota(s) de faturamento gerada(s) com sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                FecharFormulario()
            End If

        Catch ex As Exception
            TratarErro(ex, Reflection.MethodBase.GetCurrentMethod().Name)
        Finally
            ' Ends the loading screen on every path, including the early exits above.
            Loading_Fim(False)
        End Try
    End Sub

    Private Sub ImportarXmlsViaFendaNor(dataInicial As Date, dataFinal As Date)
        Try

            Loading_Inicia(False)

            ' Only outgoing (Movimentos.Saida) records in the period are requested.
            Dim listaDeRegistros = _integracaoZen.RetornarListaRegistrosNfseFaturamentoZen(dataInicial, dataFinal, Movimentos.Saida)

            ' Nothing and an empty list are handled the same way; with no Finally, each exit path
            ' calls Loading_Fim and PararCronometro itself.
            If listaDeRegistros Is Nothing OrElse Not listaDeRegistros.Any() Then
                MsgBox("Nenhum registro encontrado no período.", MsgBoxStyle.Information, My.Application.Info.Title)
                PararCronometro()
                Loading_Fim(False)
                Exit Sub
            End If

            ' The fetched records replace the whole note list rather than adding to it.
            _listaNfseImportacao.Clear()
            _listaNfseImportacao.AddRange(listaDeRegistros)

            AtualizarGridNfse()
            Loading_Fim(False)

        Catch ex As Exception
            Loading_Fim(False)
            PararCronometro()

            ' An exception whose message contains this text is shown as an informational notice
            ' instead of going through TratarErro.
            If ex.Message.Contains("Não foi encontrado registros.") Then
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                TratarErro(ex, Reflection.MethodBase.GetCurrentMethod().Name)
            End If
        End Try
    End Sub

    Private Sub PesquisarDadosImportar()
        If ValidarModuloNfseHabilitado() Then
            _listaNfseImportacao.Clear()

            Try
                Dim servicoImportacao = New ImportacaoNFSeNotaFaturamento()

                ' cmbLayout.SelectedIndex is passed as the layout, so it is -1 when nothing is
                ' selected.
                _listaNfseImportacao.AddRange(servicoImportacao.ObterListaNfseImportar(txtCidade.Text, txtCaminhoArquivoDiretorio.Text, cmbLayout.SelectedIndex))

                If _listaNfseImportacao.Count = 0 Then
                    ' The grid is redrawn before the warning so the previous notes disappear, and
                    ' Exit Sub skips the redraw at the end.
                    AtualizarGridNfse()
                    MsgBox("Nenhum XML corresponde à configuração de XML da cidade selecionada. Certifique-se de usar arquivos compatíveis com a configuração da cidade.", MsgBoxStyle.Exclamation, "Aviso")
                    Exit Sub
                End If

            Catch ex As Exception
                TratarErro(ex, Reflection.MethodBase.GetCurrentMethod().Name)
            End Try

            ' Also reached after an exception, redrawing the grid from whatever the cleared list
            ' holds at that point.
            AtualizarGridNfse()
        End If
    End Sub

    ''' <summary>
    ''' With chaveNfse empty, every note's items are listed; otherwise only the items of the note
    ''' whose ChaveNfse equals it.
    ''' </summary>
    Private Sub PesquisarDadosItensImportar(Optional ByVal chaveNfse As String = "")
        _listaNfseImportacaoItens.Clear()

        Try
            Dim listaFiltrada = New List(Of NfseImportacaoItem)()

            For Each nota In _listaNfseImportacao
                For Each item In nota.Itens
                    ' The system service code is resolved from the file's service code and the
                    ' note's client for every item of every note, even those filtered out below;
                    ' example: notes A with 2 items and B with 3, filtered to B, give 3 listed
                    ' items but 5 resolved.
                    item.CodigoServicoSistema = ObterCodigoServicoSistema(item.CodigoServicoArquivo, nota.CodigoCliente)
                    ' Each item is stamped with its note's key so it can be traced back to its
                    ' note later.
                    item.ChaveNfse = nota.ChaveNfse
                Next

                If String.IsNullOrWhiteSpace(chaveNfse) Then
                    listaFiltrada.AddRange(nota.Itens)
                ElseIf chaveNfse = nota.ChaveNfse Then
                    listaFiltrada.AddRange(nota.Itens)
                End If
            Next

            _listaNfseImportacaoItens.AddRange(listaFiltrada)

            ' The item grid is redrawn from the new list only when no exception occurred.
            AtualizarGridItens()

        Catch ex As Exception
            TratarErro(ex, Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

#End Region

End Class
