' Handles events on the produced-product screen of a production order. It checks typed lot and
' warehouse codes against the database and shows their descriptions, and it opens the search,
' history, serial-number and lot-registration forms. It also confirms saves and multi-item
' deletions and works out default lot and warehouse codes. Before another form is opened, the
' shared globals frm_Nome, frm_Chamou, Codigo_Pesquisado and txt_Provider are set for that form to
' read. Lookups use the shared CnBanco connection or the repository objects, and warehouse queries
' are limited to Codigo_Empresa and Codigo_Filial.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Ordem_Producao_Produto_Produzido
    Inherits System.Windows.Forms.Form

#Region "Repositorios"

#End Region

    ''' <summary>
    ''' Define mensagens de erro.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txt_Lote_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating
        ' Four outcomes: an empty box gets a required-field message, text equal to txt_DescCampo
        ' skips the lookup, non-numeric text clears the label, and numeric text is looked up. Only
        ' a numeric code that is not found sets e.Cancel.
        Try
            If txt_Lote.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If txt_Lote.Text <> txt_DescCampo Then 'Número do Pedido-Item.
                    If IsNumeric(txt_Lote.Text) Then
                        Dim Rst As New ADODB.Recordset
                        Dim Sql_Count As String

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                        ' Lets the status bar repaint before the blocking query runs.
                        Application.DoEvents()

                        With Rst
                            .ActiveConnection = CnBanco
                            ' A client-side cursor makes RecordCount hold the real row count,
                            ' which the branch below depends on.
                            .CursorLocation = CursorLocationEnum.adUseClientBatch
                            Sql_Count = "SELECT DS_LOTE FROM DBO.SEL_LOTES WHERE CD_LOTE = " & txt_Lote.Text
                            ' This is reached only when IsNumeric accepted the text, because the
                            ' typed value is concatenated straight into the WHERE clause.
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql_Count)
                            Sql_Count = ""

                            If .RecordCount = 0 Then
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                                ' Setting Cancel keeps focus in the lot box until a code that
                                ' exists is typed.
                                e.Cancel = True
                            Else
                                ' If several rows match, only the first row's description is
                                ' shown.
                                lbl_Lote.Text = .Fields("DS_LOTE").Value
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                            End If
                            .Close()
                            Rst = Nothing
                        End With
                    Else
                        ' Non-numeric text clears the description and passes an empty message
                        ' without cancelling, so focus can move on.
                        lbl_Lote.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are reported with the method name, and e.Cancel is left unset, so focus is
            ' not held after a failure.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Abre a tela de pesquisa de lote.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btn_Lote_Click(sender As Object, e As System.EventArgs) Handles btn_Lote.Click
        Try
            ' The lot search opens only when txt_Produto holds a number; otherwise the click does
            ' nothing.
            If IsNumeric(txt_Produto.Text) Then
                ' frm_Nome carries this form's name into the opened search form.
                frm_Nome = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Abre tela de histórico de alterações.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History opens only when lbl_ID holds a number. Unlike the other handlers, this one has
        ' no Try block.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#Region "txt_OBS"

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        'DataGridView do Grid das Obervações
        If e.Modifiers <> Keys.Control AndAlso e.KeyCode = Keys.Enter Then 'Verifica Se Foi Pressionado Enter
            ' The second button (No) is the default, so a second Enter on the dialog does not
            ' save. Ctrl+Enter is excluded above, so it never asks to save.
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
        End If
    End Sub

    'NUMEROS DE SERIE
    Private Sub btn_NumerosDeSerie_Click(sender As Object, e As System.EventArgs) Handles btn_NumerosDeSerie.Click
        If IsNumeric(lbl_ID.Text) Then
            ' Serial numbers can be opened only when lbl_ID is numeric.
            Centra_Detalhamento(frm_Ordem_Producao_Produto_Produzido_Numero_Serie, 1)

        End If
    End Sub

    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txt_Almoxarifado.KeyDown
        Try
            ' The search key set in Cd_Campo_Pesq reuses the button handler, with the KeyEventArgs
            ' passed on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Almoxarifado_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code,
        ' which is how input to this box is filtered.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus
        SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    Private Sub txt_Almoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            ' An empty warehouse code shows the required message and clears the description, but
            ' does not cancel, so focus may leave.
            If txt_Almoxarifado.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""
            Else
                If txt_Almoxarifado.Text <> txt_DescCampo Then
                    If IsNumeric(txt_Almoxarifado.Text) Then

                        Dim Rst As New ADODB.Recordset
                        Dim Sql As String = ""

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                        Application.DoEvents()

                        With Rst
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClientBatch
                            ' Limited to the current company and branch, so a code that exists
                            ' only under another branch is reported as not found.
                            Sql =
                                "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " &
                                txt_Almoxarifado.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " &
                                Codigo_Filial & ")"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                            Sql = String.Empty

                            If .RecordCount = 0 Then
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado,
                                              "Nenhum Registro Encontrado com este Código.",
                                              ErrorIconAlignment.MiddleLeft)
                                ' Cancel holds focus in the warehouse box until the code is found.
                                e.Cancel = True
                            Else
                                lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "",
                                              ErrorIconAlignment.MiddleLeft)
                            End If
                            ' The recordset is closed in both the found and not-found branches.
                            .Close()
                            Rst = Nothing
                        End With
                    Else
                        ' Non-numeric text blanks the description and passes an empty message.
                        lbl_Almoxarifado.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "",
                                      ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Almoxarifado_Click(sender As Object, e As System.EventArgs) Handles btn_Almoxarifado.Click
        Try
            ' The "_Almoxarifado" suffix tells the shared three-column search form which lookup
            ' this form asked for.
            frm_Nome = Me.Name & "_Almoxarifado"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Lote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Lote.LinkClicked
        ' The registration form is opened modally with frm_Nome as "CHAMOU_CADASTRO" and
        ' frm_Chamou as this form.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Lote.Text) Then
            ' Codigo_Pesquisado changes only for numeric text; otherwise it keeps its previous
            ' value.
            Codigo_Pesquisado = txt_Lote.Text
        End If
        ' The lot box's current error text is copied into txt_Provider before the modal form
        ' opens.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))
        CentraMDIFilho_Modal(frm_Lotes)
    End Sub

#End Region

    Private Sub btn_Excluir_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btn_Excluir_Item.Click
        Try
            ' The click sends the keystroke mapped to Cd_Excluir, so deletion runs through the
            ' form's keyboard handling.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "btn_Excluir_Multiplos_Click"
    Private Sub btn_Excluir_Multiplos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btn_Excluir_Multiplos.Click
        Try

            ' If the user declines, or the check fails, nothing is deleted.
            If Not Confirma_Exclusao_Custos_Desdobramentos() Then
                Exit Sub
            End If

            ' Cost breakdowns for this entry are deleted before the multi-item form is shown.
            ' InvariantCulture keeps the number free of separators, for example 12345 becomes
            ' "12345".
            Deleta_Dados("DBO.TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO = " & CLng(ed_Entrada.Text).ToString(Globalization.CultureInfo.InvariantCulture))

            frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)
            ' After the form call, the grid, the current item and the totals are reloaded in that
            ' order, and then Novo(2) is called.
            Carrega_Grid_Itens()
            Atualiza_Item()
            Carrega_Totais_Itens()
            Novo(2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Function Confirma_Exclusao_Custos_Desdobramentos() As Boolean
        Try

            ' With no breakdown rows the function returns True without asking. With rows, OK
            ' returns True and Cancel returns False. A non-numeric ed_Entrada makes CLng throw
            ' here.
            If Busca_Count("TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO = " & CLng(ed_Entrada.Text).ToString(Globalization.CultureInfo.InvariantCulture)) > 0 Then
                If MsgBox(" Atenção! Existem desdobramentos de custo nos produtos consumidos! " & vbNewLine &
                          " Os mesmos serão excluídos.", vbOKCancel, My.Application.Info.Title) = vbOK Then
                    Return True
                Else
                    Return False
                End If
            End If
            Return True
        Catch

            ' Any error returns False, so the caller exits before deleting.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Obtém o código do lote de acordo com o código do material vinculado.
    ''' Recuperado pela tabela TBL_MATERIAIS_ALMOXARIFADO.
    ''' </summary>
    ''' <returns></returns>
    Private Function ObterCodigoLotePadrao() As Integer

        ' CInt throws on a non-numeric product code. There is no Try here, so the exception goes
        ' to the caller.
        Dim cdLoteMaterial = _materialRepositorio.OterCodigoLotePadraoMaterial(CInt(txt_Produto.Text),
                                                                               Codigo_Empresa, Codigo_Filial)

        'Caso tenha encontrado o lote vinculado ao material, é retornado o código.
        If cdLoteMaterial <> 0 Then
            Return cdLoteMaterial
        End If

        'Caso tenha retornado 0 como código de lote, deve-se verificar se a empresa utiliza controle de lotes.
        If cdLoteMaterial = 0 Then
            'Verifica na tabela de empresas se utiliza controle de lotes.
            Dim empresaControleLotes As Boolean =
                    RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(
                        $"SELECT X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}")

            ' The String query result is converted to Boolean by Visual Basic's conversion rules.
            If empresaControleLotes Then
                Dim codigoLote As Integer = 0
                Dim descricaoLote As String = ""
                ' The lot is resolved through CarregarDadosLote. codigoLote starts at 0, and that
                ' value is returned if the call leaves it unchanged.
                CarregarDadosLote(ed_Entrada.Text, txt_Produto.Text, codigoLote, descricaoLote,
                                  LotesIndisponiveis, "TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", True, False, Nothing)
                Return codigoLote
            End If
        End If
        ' 0 means no default lot could be worked out.
        Return 0
    End Function

    ''' <summary>
    ''' Verifica se o material é controlado pelo cadastro do mesmo.
    ''' </summary>
    ''' <param name="codigoMaterial"></param>
    ''' <returns></returns>
    Private Function VerificarMaterialControlado(ByVal codigoMaterial) As Boolean
        Try
            ' The parameter is untyped, so the value is interpolated as given. On an error the
            ' exception is reported and the function returns False, the Boolean default.
            Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)(
                    $"SELECT X_CONTROLADO FROM TBL_MATERIAIS WHERE CD_MATERIAL = {codigoMaterial}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Metodo para verifica o codigo de almoxarifado padrao que é usado para importar informacoes via xml e os cadastrados por pessoas
    ''' Este metodo considera que exista apenas 1 filial, e 1 empresa ja que, esta buscar sempre o primeiro registro que encontrar.
    ''' Caso exista mais de uma filial o metodo deve ser reveisto.
    ''' </summary>
    ''' <returns></returns>
    Private Function ObterCodigoAlmoxarifadoPadrao() As Integer

        ' A non-numeric product code is sent as 0 rather than throwing.
        Dim cdAlmoxarifadoMaterial =
                AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(CInt(If(IsNumeric(txt_Produto.Text),
                                                                               txt_Produto.Text, 0)), 0,
                                                                       Codigo_Empresa, Codigo_Filial)

        'Caso tenha encontrado o almoxarifado vinculado ao material, é retornado o código.
        If cdAlmoxarifadoMaterial > 0 Then
            Return cdAlmoxarifadoMaterial
        ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
            Return CInt(Cod_Almoxarifado_Padrao)
        End If
        Return 0
    End Function

    Private Sub txt_Produto_TextChanged(sender As Object, e As EventArgs) Handles txt_Produto.TextChanged
        ' This runs on every change that leaves a number. Typing "12" calls ConfiguraCamposLote
        ' twice, once for "1" and once for "12".
        If IsNumeric(txt_Produto.Text) Then
            ConfiguraCamposLote()
        End If
    End Sub
End Class
