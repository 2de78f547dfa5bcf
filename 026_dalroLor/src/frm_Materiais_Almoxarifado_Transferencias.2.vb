' Handles the events of a warehouse transfer request form: the header fields (observations,
' status), the item entry fields (product, quantity, lot) and reopening an item from the detail
' grid. Focus handlers call ComFocus/SemFocus, key handlers filter typed characters, and
' Validating handlers look values up through ADODB recordsets on ConexaoBd.CnBanco and report
' problems through frm_Principal.ErrorProvider. Validating a product sets state that the other
' handlers read: X_Unidade_Inteira picks the quantity key filter, and utilizaControleLote enables
' the lot controls that the quantity stock check depends on. Whether Gravar saved is judged
' afterwards by lbl_Cod holding a number.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Negocios.Estoque.Transferencia
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Transferencia
Imports System.Linq
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Ninject

Partial Public Class frm_Materiais_Almoxarifado_Transferencias
    Inherits System.Windows.Forms.Form

    ' Mode passed to ComFocus/SemFocus: lookup hint / white back colour.
    Private Enum Enum_CapsLock As Byte
        ''' <summary>
        ''' Passed to SemFocus only by txt_OBS; the other fields call SemFocus without a mode.
        ''' </summary>
        Maiusculo = 1
    End Enum

    Private Sub frm_Materiais_Almoxarifado_Transferencias_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' When another screen has set frm_Nome to "CHAMOU_CADASTRO" with a positive
            ' Codigo_Pesquisado, the record is loaded at once; in every other case only the
            ' initial focus is set.
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Localizar()
                    ElseIf ed_Filial.Enabled Then
                        ed_Filial.Focus()
                    End If

                Case Else
                    If ed_Filial.Enabled Then
                        ed_Filial.Focus()
                    End If
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_Almoxarifado_Transferencias_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt and the error check both run only for users whose permission row has
            ' X_Alterar set; without it the form closes with no checks.
            If TbPermissoes.Fields.Item("X_Alterar").Value = True Then
                ' A disabled edit button is taken as the form being in editing mode, so the record
                ' is reported as not saved.
                If btn_Editar.Enabled = False Then

                    ' The style flags are OR-ed: AbortRetryIgnore (2) Or OkCancel (1) gives 3, the
                    ' Yes/No/Cancel button set, so the Yes, No and Cancel cases below are the ones
                    ' the dialog can return; DefaultButton3 makes Cancel the default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar()
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' On No, the form disposes itself only when the MDI parent is closing;
                            ' otherwise the normal close continues.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            ' Exit Sub here also skips the ErrorProvider check below, so Cancel
                            ' always keeps the form open.
                            e.Cancel = True
                            Exit Sub
                    End Select

                End If

                ' Runs after Yes or No, so a Gravar that leaves field errors on the ErrorProvider
                ' can still stop the close through Verifica_ErrorProvider.
                e.Cancel = Verifica_ErrorProvider(CObj(Me), frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

#Region "DADOS SOLICITAÇÂO DE TRANSFERÊNCIA"

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' Any Ctrl combination is left to the text box, so Ctrl+Enter is not treated as a save
            ' request.
            If e.Modifiers = Keys.Control Then
                Exit Sub
            End If
            If e.KeyCode = Keys.Enter Then

                ' Suppressing the key stops Enter from being inserted into the observations text.
                e.SuppressKeyPress = True

                ' A numeric lbl_Cod means the record already exists, so saving needs confirmation
                ' (and permission plus editing mode); otherwise the record is new and is saved
                ' without asking.
                If IsNumeric(lbl_Cod.Text) Then
                    If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar()
                            End If
                        End If
                    End If
                Else
                    Gravar()
                    ' Gravar leaves lbl_Cod non-numeric when the insert did not complete, so the
                    ' button state is left unchanged.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                End If

                Controla_Botoes(3)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, Enum_CapsLock.Maiusculo)
    End Sub

    Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status)
    End Sub

    Private Sub ed_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Status.KeyPress
        ' Each typed character goes through Numeros as a character code and is replaced by the
        ' character it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Status_Validating(sender As Object, e As CancelEventArgs) Handles ed_Status.Validating
        Try

            ' Empty or non-numeric text clears the description and the error instead of querying.
            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                ' Lets the status bar message repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Cmd__Tabela As New ADODB.Recordset
                With Cmd__Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report an exact RecordCount, which the
                    ' found/not-found test below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim Sql As String
                Sql = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Cmd__Tabela, Sql)
                Sql = String.Empty

                ' An unknown code only flags the field; e.Cancel is not set, so focus can still
                ' leave the field.
                If Cmd__Tabela.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, CType(ed_Status, Control), "Nenhum Status com este Código")
                Else
                    lbl_Status.Text = Cmd__Tabela.Fields.Item("DS_STATUS").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, CType(ed_Status, Control), "")
                End If
                Cmd__Tabela.Close()
                Cmd__Tabela = Nothing

            Else
                lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, CType(ed_Status, Control), "")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "DADOS ITENS SOLICITAÇÂO DE TRANSFERÊNCIA"

    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress

        ' Without a numeric product code the key is marked handled and never reaches the text box.
        If Not IsNumeric(txt_Produto.Text) Then
            e.Handled = True
        End If

        ' Units that do not need whole numbers use NumerosD, which also receives the active
        ' control's current text; whole-number units use the same Numeros filter as the status
        ' code.
        If Not X_Unidade_Inteira Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If

    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, txt_NrQuantidade)
    End Sub

    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating

        Try

            ' Skips validation while the field holds the txt_DescCampo text.
            If txt_NrQuantidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

            ' Only a positive quantity clears an earlier error; a zero quantity leaves any
            ' existing message in place.
            If CDbl(txt_NrQuantidade.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_NrQuantidade, Control), "")
            End If

            ' The lot stock check runs only when lot control was enabled by the product lookup and
            ' a numeric lot has been entered.
            If txt_Lote.Enabled = True AndAlso IsNumeric(txt_Lote.Text) AndAlso Not ValidarEstoqueLote() Then
                Provider_Erro(frm_Principal.ErrorProvider, CType(txt_NrQuantidade, Control), "Quantidade solicitada maior que a existente no lote!")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Compares the stock available for the product and lot, as returned by _loteServico, with the
    ''' requested quantity. Example: available 5 and requested 8 shows the message and returns
    ''' False; available 8 and requested 8 returns True, because only a strictly smaller balance
    ''' fails.
    ''' </summary>
    Private Function ValidarEstoqueLote()

        Dim saldoEstoqueLote = _loteServico.ObterEstoqueDisponivel(txt_Produto.Text, txt_Lote.Text)

        If saldoEstoqueLote < CDec(txt_NrQuantidade.Text) Then
            MsgBox("Quantidade Solicitada Indisponível no Estoque." & vbNewLine & vbNewLine &
                   "Estoque Disponível:   " & saldoEstoqueLote & vbNewLine &
                   "Quantidade Solicitada " & txt_NrQuantidade.Text & vbNewLine &
                   "PRODUTO " & txt_Produto.Text & " - " & lbl_Produto.Text,
                   MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Return False
        End If

        Return True

    End Function

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same material search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:     " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try
            ' A non-numeric code is flagged and the handler ends here, before the pending-transfer
            ' and lot steps below.
            If Not IsNumeric(txt_Produto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_Produto, Control), "Obrigatório informar código do produto")
                Exit Sub
            End If

            If IsNumeric(txt_Produto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim cmd__Tabela As New ADODB.Recordset
                With cmd__Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim Sql As String
                ' Matches on material code or barcode among active non-service materials.
                ' CD_FILIAL_MATERIAL holds a semicolon-separated list of branches, so the four
                ' tests cover null, exact, last, first and middle positions; with branch 3, "3",
                ' "1;3", "3;7" and "1;3;7" all match, while "1;13" does not.
                Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_VENDA, VL_VENDA_DOIS, " & _
                      "X_CONTROLE_ESTOQUE_LOTE FROM DBO.SEL_MATERIAIS " & _
                      "WHERE (X_SERVICO = 0) And (CD_MATERIAL = " & txt_Produto.Text & _
                      " Or CD_CODBARRA = '" & txt_Produto.Text & "') " & _
                      "AND (X_ATIVO = 1) " & _
                      "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, cmd__Tabela, Sql)
                Sql = String.Empty

                ' With the flag set and nothing found by code or barcode, the search is repeated
                ' also matching CD_IDENTIFICACAO plus the extra clause built by
                ' Get_Materiais_Codigo_Identificacao, appended inside the same OR group.
                If X_Pesquisa_Cod_Identificacao_Vinculado = True Then
                    If cmd__Tabela.RecordCount = 0 Then
                        ' State 1 is ADO's open state; the recordset has to be closed before
                        ' Abrir_RecordSet reopens it with the new SQL.
                        If cmd__Tabela.State = 1 Then cmd__Tabela.Close()
                        Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, AL_IPI, VL_MINIMO_VENDA, VL_VENDA, VL_VENDA_DOIS, " & _
                              "X_CONTROLE_ESTOQUE_LOTE FROM DBO.SEL_MATERIAIS " & _
                              "WHERE (X_SERVICO = 0) AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text) & ") " & _
                              "AND (X_ATIVO = 1) " & _
                              "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, cmd__Tabela, Sql)
                        Sql = String.Empty
                    End If
                End If

                If cmd__Tabela.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_Produto, Control), "Nenhum Produto com este Código.")
                    ' Cancelling keeps focus on the product field until a valid code is entered.
                    e.Cancel = True
                Else
                    ' The typed value may have been a barcode or identification code, so it is
                    ' replaced by the material code that later lookups expect.
                    txt_Produto.Text = cmd__Tabela.Fields.Item("CD_MATERIAL").Value
                    lbl_Produto.Text = cmd__Tabela.Fields.Item("DS_MATERIAL").Value
                    ' Appends the second sale price formatted with seven decimal places.
                    lbl_Produto.Text = lbl_Produto.Text & "  Vl. Venda Dois: " & Format(CDbl(cmd__Tabela.Fields.Item("VL_VENDA_DOIS").Value), "#,#######0.0000000")
                    lbl_Unidade.Text = cmd__Tabela.Fields.Item("DS_ABREVIATURA").Value
                    ' Refreshed for each product so the quantity field's key filter follows the
                    ' new unit.
                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
                    Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_Produto, Control), "")
                    Call Formata_Campos()

                    ' Lot control applies when either the material itself requires it or the
                    ' company row for Codigo_Empresa has X_USA_CONTROLE_LOTES set.
                    If cmd__Tabela.Fields.Item("X_CONTROLE_ESTOQUE_LOTE").Value Or retornarValorConsulta(Of Boolean)($"SELECT X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}") Then
                        utilizaControleLote = True
                    Else
                        utilizaControleLote = False
                    End If

                    ' Clearing the lot on every product change keeps a lot chosen for the previous
                    ' product from being used with this one.
                    txt_Lote.Text = String.Empty
                    lbl_Lote.Text = String.Empty
                    txt_Lote.Enabled = utilizaControleLote
                    btn_Lote.Enabled = utilizaControleLote
                    lbl_Lote.Enabled = utilizaControleLote
                End If

                cmd__Tabela.Close()
                cmd__Tabela = Nothing

            ElseIf txt_Produto.Text <> "" Then

                Variaveis.frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")

                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_Produto, Control), "Código do Produto é Obrigatório.")
                Else
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Call Gravar()
                        If Not IsNumeric(lbl_Cod.Text) Then
                            Exit Sub
                        End If
                    End If

                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
                End If

            Else
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_Produto, Control), "Código do Produto é Obrigatório.")

            End If

            ' Runs for any numeric code, found or not; Yes opens the modal list of pending
            ' transfers, No moves straight to the quantity.
            If IsNumeric(txt_Produto.Text) AndAlso VerificarTransferenciaPendente(txt_Produto.Text) Then
                Dim resultado As Integer = MsgBox($"Produto com transferência pendente!{vbNewLine}Deseja visualizar?", MsgBoxStyle.YesNo, My.Application.Info.Title)

                If resultado = MsgBoxResult.Yes Then
                    ExibirTransferenciasAlmoxarifadoPendentes(txt_Produto.Text)
                Else
                    txt_NrQuantidade.Select()
                End If

            End If

            ' Reached on every path that does not exit early or raise an exception.
            BuscarLoteConfigurado()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the list shown by frmTransferenciaAlmoxarifadoPendente. A new BancoContexto from the
    ''' Ninject kernel and a new service are stored in the same fields that
    ''' VerificarTransferenciaPendente overwrites.
    ''' </summary>
    Private Sub ExibirTransferenciasAlmoxarifadoPendentes(codigoProduto As Integer)

        _contextoIoc = IoC.Kernel.Get(Of BancoContexto)()
        _transferenciaAlmoxarifadoServico = New TransferenciaAlmoxarifadoServico(_contextoIoc, Codigo_Empresa, Codigo_Filial)

        Dim materialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

        Dim transferenciasPendentes As List(Of TransferenciaMaterialAlmoxarifadoItens) = New List(Of TransferenciaMaterialAlmoxarifadoItens)
        transferenciasPendentes = _transferenciaAlmoxarifadoServico.BuscarTodasTransferenciasPendentes(CInt(codigoProduto)).ToList

        ' Each pending item gets both warehouse descriptions, costing two BuscarAlmoxarifado calls
        ' per row.
        For Each transferenciaPendente In transferenciasPendentes
            transferenciaPendente.DescricaoAlmoxarifadoEntrada = materialRepositorio.BuscarAlmoxarifado(transferenciaPendente.CodigoAlmoxarifadoEntrada).Descricao
            transferenciaPendente.DescricaoAlmoxarifadoSaida = materialRepositorio.BuscarAlmoxarifado(transferenciaPendente.CodigoAlmoxarifadoSaida).Descricao
        Next

        If IsNothing(transferenciasPendentes) Then
            Exit Sub
        End If

        Dim bindingListFornecedor As BindingList(Of TransferenciaMaterialAlmoxarifadoItens) = New BindingList(Of TransferenciaMaterialAlmoxarifadoItens)(transferenciasPendentes)
        Dim bsFornecedor As BindingSource = New BindingSource(bindingListFornecedor, Nothing)

        ' Makes the last pending transfer the current row when the grid opens.
        bsFornecedor.MoveLast()
        frmTransferenciaAlmoxarifadoPendente.dgvTransferenciaAlmoxarifadoPendentes.DataSource = bsFornecedor
        frmTransferenciaAlmoxarifadoPendente.dgvTransferenciaAlmoxarifadoPendentes.Refresh()

        ' frm_Chamou records this form's name before the modal dialog opens.
        frm_Chamou = Me.Name
        frmTransferenciaAlmoxarifadoPendente.Icon = frm_Principal.Icon
        frmTransferenciaAlmoxarifadoPendente.KeyPreview = True

        ' Sizes the dialog to its grid before showing it, so it opens without scroll bars.
        ConfigurarTamanhoForm(bsFornecedor.Count)

        frmTransferenciaAlmoxarifadoPendente.ShowDialog()
        ' The dialog is disposed as soon as it is closed.
        frmTransferenciaAlmoxarifadoPendente.Dispose()

    End Sub

    ''' <summary>
    ''' Fits the dialog to the grid: width is the sum of all column widths (the None state filter
    ''' selects every column) plus the row header width; height is the grid's preferred height plus
    ''' the row header width. Example: columns of 300 and 200 with a 40-pixel row header give a
    ''' width of 540. The form's size is then set to the grid's client size.
    ''' </summary>
    Private Sub ConfigurarTamanhoForm(quantidadeLinhas As Integer)

        Dim colunaStatus = DataGridViewElementStates.None
        frmTransferenciaAlmoxarifadoPendente.dgvTransferenciaAlmoxarifadoPendentes.ScrollBars = ScrollBars.None

        Dim newHeight As Integer = frmTransferenciaAlmoxarifadoPendente.dgvTransferenciaAlmoxarifadoPendentes.RowHeadersWidth + frmTransferenciaAlmoxarifadoPendente.dgvTransferenciaAlmoxarifadoPendentes.PreferredSize.Height
        Dim newWidth As Integer = frmTransferenciaAlmoxarifadoPendente.dgvTransferenciaAlmoxarifadoPendentes.Columns.GetColumnsWidth(colunaStatus) + frmTransferenciaAlmoxarifadoPendente.dgvTransferenciaAlmoxarifadoPendentes.RowHeadersWidth
        frmTransferenciaAlmoxarifadoPendente.dgvTransferenciaAlmoxarifadoPendentes.ClientSize = New Size(newWidth, newHeight)

        frmTransferenciaAlmoxarifadoPendente.Size = frmTransferenciaAlmoxarifadoPendente.dgvTransferenciaAlmoxarifadoPendentes.ClientSize

    End Sub

    Private Function VerificarTransferenciaPendente(codigoProduto As Integer) As Boolean

        _contextoIoc = IoC.Kernel.Get(Of BancoContexto)()
        _transferenciaAlmoxarifadoServico = New TransferenciaAlmoxarifadoServico(_contextoIoc, Codigo_Empresa, Codigo_Filial)

        ' True when the service returns at least one pending transfer for the product in the
        ' current company and branch.
        Return _transferenciaAlmoxarifadoServico.BuscarTodasTransferenciasPendentes(codigoProduto).Any()

    End Function

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' Setting frm_Nome tells the search form which screen called it before it opens.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")
            ' The search may have changed the product, so the unit flag is recomputed and the
            ' serial-number button rechecked.
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

            ValidarHabilitacaoBotaoNumeroSerie()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "DADOS ITENS SOLICITAÇÂO DE PRODUTOS"

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid has no current row, so reading its cells would fail.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The item key, material and row index are stored before Localizar_Itens loads the
            ' item back into the entry fields.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            txt_Produto.Text = dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar_Itens()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
