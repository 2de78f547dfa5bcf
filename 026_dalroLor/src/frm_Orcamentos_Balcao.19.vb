' Handles keyboard, focus and validation events for the notes, salesperson, due date, status,
' client and freight fields of a counter quote form. Codes typed into the salesperson, status and
' client boxes are looked up through ADODB recordsets on the shared connection ConexaoBd.CnBanco.
' Each lookup fills a description box or label and sets or clears a message on
' frm_Principal.ErrorProvider. The salesperson and client handlers compare the typed text with
' txt_DescCampo and skip the query when it has not changed. The quote is saved through Gravar(0)
' from three places: Enter in the notes box, a salesperson that passes validation, and a numeric
' salesperson code after the search form closes.
Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

#Region "... Observações ..."
    ''' <summary>
    ''' For a record with a numeric code, saving needs X_ALTERAR permission, btn_Editar disabled and
    ''' a Yes answer. Before saving, the handler refuses when TBL_PDV links a fiscal receipt to this
    ''' quote. When X_PDV and the per-state profile flag are both set, it also refuses if either ECF
    ''' check reports the quote as already printed. A record without a numeric code is saved at
    ''' once.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.Modifiers = Keys.Control Then Exit Sub 'ESTOU SAINDO DA ROTINA DEVIDO A AÇÃO DO COMANDO (CTRL + ENTER).
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key press stops the Enter from reaching the text box as input,
                ' so no line break is added to the notes.
                e.SuppressKeyPress = True
                'INICIO - VERIFICAÇÃO DE IMPRESSÃO ECF'
                If IsNumeric(lbl_Cod.Text) Then
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        'SE NÃO ESTIVER NO MODO DE EDIÇÃO
                        If btn_Editar.Enabled = False Then
                            ' DefaultButton2 makes No the default answer, so a second Enter on the
                            ' dialog does not save.
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                                If IsNumeric(lbl_Cod.Text) Then
                                    Dim Nr_Cupom As String = ""
                                    ' Reads NR_CUPOM_FISCAL from TBL_PDV where CD_DAV equals this
                                    ' quote's code. Any numeric result is treated as a linked
                                    ' receipt and blocks the save.
                                    Nr_Cupom = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                                    If IsNumeric(Nr_Cupom) Then
                                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbCrLf & "Cupom Fiscal Nr.: " & Nr_Cupom, vbExclamation + vbOKOnly, My.Application.Info.Title)
                                        ' The current code goes to Localizar through
                                        ' Codigo_Pesquisado, because Localizar takes no arguments.
                                        ' The handler then exits without saving.
                                        If IsNumeric(lbl_Cod.Text) Then
                                            Codigo_Pesquisado = lbl_Cod.Text
                                            Localizar()
                                        End If
                                        Exit Sub
                                    Else
                                        If X_PDV = True And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                                            frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                                            ' DoEvents lets the status bar text repaint before the
                                            ' ECF checks run.
                                            Application.DoEvents()
                                            ' The non-fiscal check runs first, and the fiscal
                                            ' check runs only when it returns False. A True from
                                            ' either one ends the handler without calling Gravar.
                                            If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then 'SE JÁ IMPRIMIU.
                                                Exit Sub
                                            Else
                                                If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then 'SE JÁ IMPRIMIU.
                                                    Exit Sub
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                ' Reached only when no receipt number was found and no ECF check
                                ' returned True, or when the ECF checks were switched off by the
                                ' flags.
                                Gravar(0)
                            End If
                        End If
                    End If
                Else
                    ' Without a numeric code the permission, edit-mode and confirmation checks are
                    ' all skipped.
                    Gravar(0)
                End If

                'FIM - VERIFICAÇÃO DE IMPRESSÃO ECF'
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
#End Region

#Region "... Vendedor ..."
    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' KeyChar is turned into its Int32 code, passed through Numeros, and turned back into a
        ' character, so Numeros decides what reaches the box. The due date, status and freight
        ' boxes use the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as clicking
            ' btn_Vendedor. The KeyEventArgs is passed on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendedor_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        ' Runs before the Try block. It is therefore called on every validation, including empty
        ' or unchanged codes, and an exception here is not caught by this handler.
        Call ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

        Try
            ' With no numeric lbl_Cod, a leftover txt_DescCampo of "7" would match a typed "7" and
            ' skip the lookup. Clearing it forces the query to run.
            If IsNumeric(lbl_Cod.Text) = False Then txt_DescCampo = "" 'EM MODO DE INCLUSÃO ESTAVA CARREGANDOS DADOS SE NÃO MUDAR O CAMPO'
            If txt_Vendedor.Text = "" Then
                ' An empty code sets the error message without setting e.Cancel, so focus can
                ' still leave the box.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Vendedor.Text = ""
                Exit Sub
            Else
                ' When the text equals txt_DescCampo, the label and error message are left as they
                ' are and Gravar is not called.
                If txt_Vendedor.Text = txt_DescCampo Then Exit Sub
            End If

            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."

                Application.DoEvents()
                Dim MySQL As String = ""
                Dim MyRecordSet As New ADODB.RecordsetClass
                With MyRecordSet
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives an actual RecordCount, which the empty-result
                    ' test below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' A salesperson matches when DS_FILIAIS_ACESSO is NULL, equals the branch
                    ' code, or holds it in a semicolon list. With Codigo_Filial 2, "2" matches
                    ' exactly, "1;2" matches '%;2' and "2;5" matches '2;%'.
                    MySQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & " AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" & Get_Filtro_Entidade_Filial(Me)
                    ' Open is retried for as long as Get_DeadLock returns True. On False the loop
                    ' ends with the recordset still closed, and the outer Catch reports the error
                    ' raised when RecordCount is read.
                    Do
                        Try
                            .Open(MySQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                            Exit Do
                        Catch ExAbrir As Exception
                            If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ExAbrir.Message & vbCrLf & "Comando: " & MySQL) = False Then Exit Do
                        End Try
                    Loop
                End With
                MySQL = String.Empty

                ' No matching row sets the error and e.Cancel, which keeps focus in the box. A
                ' match fills lbl_Vendedor, clears the error and saves the quote straight away.
                If MyRecordSet.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Vendedor.Text = MyRecordSet.Fields("DS_ENTIDADE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                    Call Gravar(0)
                End If
                ' Reached from both branches, so the recordset is closed whether or not a row came
                ' back.
                MyRecordSet.Close()
                MyRecordSet = Nothing
            Else
                ' Non-numeric text clears the name and sets the error, but it does not cancel
                ' validation.
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            ' The same frm_PesqEntidades also serves the client search with the suffix "_Cliente",
            ' so frm_Nome is set before each call.
            frm_Nome = Me.Name & "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
            ' After the search closes, a numeric code in txt_Vendedor saves the quote.
            ' lbl_Vendedor is not refreshed by this handler.
            If IsNumeric(txt_Vendedor.Text) Then Gravar(0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "... Data de Vencimento ..."
    Private Sub ed_DtVencimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.GotFocus
        Call ComFocus(Me, txt_DtVencimento, "Data de Vencimento.", 0)
    End Sub

    Private Sub ed_DtVencimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.LostFocus
        Call SemFocus(Me, txt_DtVencimento, 1)
    End Sub

    Private Sub ed_DtVencimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtVencimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Non-empty text goes to Format_Data, and a False result cancels validation. A valid due date
    ''' earlier than the emission date only sets the error, so focus can still leave.
    ''' </summary>
    Private Sub ed_DtVencimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtVencimento.Validating
        Try
            If Trim(txt_DtVencimento.Text) <> "" Then
                If Format_Data(txt_DtVencimento, txt_DtVencimento.Text) = False Then
                    e.Cancel = True
                Else
                    ' The comparison runs only when both boxes hold parseable dates, for example
                    ' an emission date one day after the due date.
                    If IsDate(txt_DtEmissao.Text) And IsDate(txt_DtVencimento.Text) Then
                        If CDate(txt_DtEmissao.Text) > CDate(txt_DtVencimento.Text) Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento não pode ser Menor que a Data de Emissão.", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                End If
            Else
                ' An empty box is an error only when X_Validar_Vencimento is True; otherwise any
                ' earlier message is cleared.
                If X_Validar_Vencimento = True Then
                    If IsDate(txt_DtVencimento.Text) = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "... Status ..."
    Private Sub ed_Status_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A numeric code is looked up in TBL_STATUS, opened through Abrir_RecordSet rather than the
    ''' retry loop used for salesperson and client. A missing code sets the error without cancelling
    ''' validation. Non-numeric text clears both the label and the error.
    ''' </summary>
    Private Sub ed_Status_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
        Try
            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."

                Application.DoEvents()
                Dim MyRecordSet As New ADODB.Recordset
                Dim MySQL As String
                With MyRecordSet
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    MySQL = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, MyRecordSet, MySQL)
                End With
                MySQL = String.Empty

                ' The client-side cursor set above makes RecordCount valid for this test.
                If MyRecordSet.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                Else
                    lbl_Status.Text = MyRecordSet.Fields("DS_STATUS").Value
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                End If

                MyRecordSet.Close()
                MyRecordSet = Nothing
            Else
                lbl_Status.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "... Cliente ..."
    Private Sub txt_Cliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.GotFocus
        Call ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' Filters through Letras rather than Numeros, because the validating handler accepts
        ' non-numeric text and sends it to the client search form.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Cliente_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating
        Try
            ' This removes the note line of the client held in txt_DescCampo, in the form
            ' "Cliente: 15 - ABC", when the code was changed, before the new code is checked.
            ' Replace with count 1 removes only the first occurrence.
            If IsNumeric(txt_DescCampo) AndAlso txt_Cliente.Text <> txt_DescCampo Then
                Dim DS_Fantasia As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_FANTASIA", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & txt_DescCampo, "", "")
                txt_OBS.Text = Replace(txt_OBS.Text, "Cliente: " & txt_DescCampo & " - " & DS_Fantasia, "", 1)
            End If
            ' An empty code clears the client name and sets the error without cancelling
            ' validation.
            If txt_Cliente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txtNomeClienteTemp.Text = ""
                Exit Sub
            Else
                If txt_Cliente.Text = txt_DescCampo Then Exit Sub
            End If

            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."

                Application.DoEvents()
                Dim MyRecordSet As New ADODB.Recordset
                Dim MySQL As String

                With MyRecordSet
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only the WHERE filter is built here. An active client matches either by code
                    ' or by the unformatted CPF/CNPJ text: typing 12345678901 matches CD_ENTIDADE
                    ' 12345678901 or NR_CPFCNPJ_SEM_FORMATO '12345678901'.
                    MySQL = "(X_CLIENTE = 1) AND (X_ATIVO = 1) AND (CD_ENTIDADE = " & txt_Cliente.Text & " OR NR_CPFCNPJ_SEM_FORMATO = '" & txt_Cliente.Text & "')" & Get_Filtro_Entidade_Filial(Me)
                    ' When the user is linked to a salesperson code, the text returned by
                    ' Verifica_Vendedores_Entidade is appended to the filter.
                    If Codigo_Usuario_Vendedor > 0 Then
                        MySQL = MySQL & Verifica_Vendedores_Entidade()
                    End If

                    ' The SELECT is put in front only after every filter piece has been appended.
                    MySQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_FANTASIA, DS_CIDADE, DS_UF, X_EXIBIR_HISTORICO_MOVIMENTACAO, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS, NR_DDD, NR_TELEFONE FROM DBO.SEL_CLIENTES" &
                            " WHERE " & MySQL

                    Do
                        Try
                            .Open(MySQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                            Exit Do
                        Catch ExAbrir As Exception
                            If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ExAbrir.Message & vbCrLf & "Comando: " & MySQL) = False Then Exit Do
                        End Try
                    Loop
                End With
                MySQL = String.Empty

                If MyRecordSet.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Writes the found CD_ENTIDADE back into the box, so a CPF/CNPJ match ends up
                    ' showing the client code. When several rows match, the first row is used.
                    txt_Cliente.Text = MyRecordSet.Fields("CD_ENTIDADE").Value
                    txtNomeClienteTemp.Text = MyRecordSet.Fields("DS_FANTASIA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    ' The last-sale check runs only when X_Bloquear_Lcto_Dias_Venda_Vencido is
                    ' False. It is given the code already written back into the box.
                    If X_Bloquear_Lcto_Dias_Venda_Vencido = False Then Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)

                    Get_Dados_Padrao_Cliente()

                    ' Lists receivables for this client whose VL_SALDO is above zero, and only
                    ' when X_Exibir_Pendecia_Financeira_Orcamentos is set.
                    If X_Exibir_Pendecia_Financeira_Orcamentos = True Then Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)
                    If X_Exibir_Adiantamento_Cliente = True Then Verifica_Valor_Adiantamento(txt_Cliente.Text)
                End If
                MyRecordSet.Close()
                MyRecordSet = Nothing
            Else
                ' Non-empty, non-numeric text opens the client search. If the box is still not
                ' numeric afterwards, it is cleared with an error. Otherwise the same follow-up
                ' steps as a successful lookup run.
                If txt_Cliente.Text <> "" Then
                    frm_Nome = Me.Name & "_Cliente"
                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                    If IsNumeric(txt_Cliente.Text) = False Then
                        txt_Cliente.Text = ""
                        txtNomeClienteTemp.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        If X_Bloquear_Lcto_Dias_Venda_Vencido = False Then Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                        Get_Dados_Padrao_Cliente()
                        If X_Exibir_Pendecia_Financeira_Orcamentos = True Then Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)
                    End If

                    ' Kept outside the inner If, so the IsNumeric test repeats the guard that the
                    ' cleared branch would otherwise fail.
                    If X_Exibir_Adiantamento_Cliente = True AndAlso IsNumeric(txt_Cliente.Text) Then Verifica_Valor_Adiantamento(txt_Cliente.Text)
                Else
                    txtNomeClienteTemp.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' Runs after every branch that does not exit early. It passes 0 when the box is empty
            ' and the client text otherwise.
            _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, If(txt_Cliente.Text = "", 0, txt_Cliente.Text), False, Nothing)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the note line of the current client before the search, using the same "Cliente: code
    ''' - name" pattern as the validating handler. After the search, a numeric code refreshes the
    ''' last-sale check, the client defaults and the delivery address, but not the receivables or
    ''' advance checks.
    ''' </summary>
    Private Sub btn_Cliente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cliente.Click
        Try
            If IsNumeric(txt_Cliente.Text) = True Then
                Dim DS_Fantasia As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_FANTASIA", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")
                txt_OBS.Text = Replace(txt_OBS.Text, "Cliente: " & txt_Cliente.Text & " - " & DS_Fantasia, "", 1)
            End If
            frm_Nome = Me.Name & "_Cliente"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            If IsNumeric(txt_Cliente.Text) Then
                If X_Bloquear_Lcto_Dias_Venda_Vencido = False Then Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                Get_Dados_Padrao_Cliente()
                _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, If(txt_Cliente.Text = "", 0, txt_Cliente.Text), False, Nothing)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "... Frete ..."
    Private Sub txt_Frete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Frete.KeyPress
        ' Uses the same Numeros character filter as the salesperson, due date and status boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region


End Class
