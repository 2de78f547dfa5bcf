' Handles the entry fields of this form's header: issue date, notes, seller, client, status and a
' search code, plus links that open other registration forms and a print button. Each field pairs
' a GotFocus call to ComFocus, which passes a prompt text, with a LostFocus call to SemFocus, and
' filters typed characters through Numeros or Letras. Validating handlers look codes up through
' ADODB recordsets opened by Abrir_RecordSet on CnBanco, fill the matching label and set or clear
' the frm_Principal.ErrorProvider message. Shared values carry state between steps: txt_DescCampo
' lets a validator skip an unchanged code, and frm_Nome and Codigo_Pesquisado are set before
' another form or Localizar is opened. Gravar(0) saves after the seller resolves and when Enter is
' pressed in the notes.
Imports ADODB

Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

    '>>>> toolTip

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        ' The key code stored in Variaveis.Cd_Campo_Pesq acts as a shortcut that runs the
        ' payment-form button handler with the same sender and key arguments. The seller and
        ' client fields reuse this pattern.
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If

        Catch ex As Exception
            ' Every handler's Catch passes the exception message, the name of the running method
            ' and the form name to Trata_Erros, so errors are reported rather than rethrown.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        ' The typed character goes to Numeros as an integer code, and whatever code it returns
        ' replaces the keystroke. The vendor, status and search-code fields filter their input the
        ' same way.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            ' An empty date only shows the required-field message and does not set e.Cancel, so
            ' focus can still leave the field.
            If txt_DtEmissao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Format_Data runs only for non-blank text, and a False result cancels validation so
            ' focus stays on the date.
            If Trim(txt_DtEmissao.Text) <> "" AndAlso Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                e.Cancel = True
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' Any key held with Control returns at once, so Ctrl+Enter never reaches the save
            ' logic below and keeps the control's default behaviour.
            If e.Modifiers = Keys.Control Then Exit Sub

            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key press keeps the Enter from also being handled as a typed
                ' character in the notes text.
                e.SuppressKeyPress = True

                ' A non-numeric lbl_Cod means no record code is loaded yet, so Gravar(0) is called
                ' without any prompt. The second check stops here when the save did not leave a
                ' numeric code.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(0)
                    '>>>> sai se não gravar
                    If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        ' DefaultButton2 makes No the default answer, so a second stray Enter at
                        ' the prompt does not save.
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            If IsNumeric(lbl_Cod.Text) Then
                                Dim Nr_Cupom_Fiscal As String = ""

                                ' NR_CUPOM_FISCAL is read from TBL_PDV for the row whose
                                ' CD_PRE_VENDA equals the current code. A numeric result blocks
                                ' the save.
                                Nr_Cupom_Fiscal = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")

                                If IsNumeric(Nr_Cupom_Fiscal) Then
                                    MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & _
                                            "Cupom Fiscal Nr.: " & Nr_Cupom_Fiscal, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    ' When a fiscal coupon is linked, the record is reloaded
                                    ' through Localizar using Codigo_Pesquisado, which replaces
                                    ' the on-screen edits with the stored data. The handler then
                                    ' exits without saving.
                                    If IsNumeric(lbl_Cod.Text) Then
                                        Codigo_Pesquisado = lbl_Cod.Text
                                        Call Localizar()
                                    End If
                                    Exit Sub
                                End If
                            End If
                            ' Reached only after the user answers Yes and no numeric coupon number
                            ' was found for the record.
                            Gravar(0)
                        End If
                    End If
                End If
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub


    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ConfigurarLabelToolTipSaldoFlex runs before the Try block and before the empty check. It
    ''' therefore runs on every validation, even for an empty or unchanged code, and this handler's
    ''' Catch does not cover it.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        '>>>> Labels - Saldo Flex
        Call ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

        Try
            ' When no numeric record code is loaded, txt_DescCampo is cleared so the
            ' unchanged-text shortcut below cannot skip the lookup.
            If Not IsNumeric(lbl_Cod.Text) Then
                txt_DescCampo = ""
            End If

            If txt_Vendedor.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Vendedor.Text = ""
                Exit Sub
            End If


            ' Text equal to txt_DescCampo is treated as already validated, which leaves the label,
            ' Cd_Almoxarifado and the saved data untouched.
            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub

            ' Cd_Almoxarifado is cleared before the lookup. A failed or non-numeric code then
            ' leaves it empty instead of keeping the previous seller's warehouse.
            Cd_Almoxarifado = ""

            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status bar repaint before the query runs on the UI thread.
                Application.DoEvents()

                Dim TbVendedor As RecordSet = New Recordset
                Dim Sql As String = String.Empty

                With TbVendedor
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count once the
                    ' recordset is open. The zero test below depends on this.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The query matches the entity code with X_VENDEDOR = 1. DS_FILIAIS_ACESSO must be
                ' null, equal the branch code, or hold it as a semicolon-separated item at the
                ' start, middle or end. For branch 3: "3", "3;5", "1;3;5" and "1;3" match, but
                ' "13;5" does not. Get_Filtro_Entidade_Filial appends a further filter.
                Sql = "SELECT CD_ALMOXARIFADO, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1 AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" & Get_Filtro_Entidade_Filial(Me)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbVendedor, Sql)
                Sql = String.Empty

                ' No matching seller shows an error and cancels, so focus stays until a valid code
                ' is typed.
                If TbVendedor.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Vendedor.Text = TbVendedor.Fields("DS_ENTIDADE").Value

                    ' The warehouse code is copied only when it is numeric, so a null column
                    ' leaves Cd_Almoxarifado empty.
                    If IsNumeric(TbVendedor.Fields("CD_ALMOXARIFADO").Value) Then
                        Cd_Almoxarifado = TbVendedor.Fields("CD_ALMOXARIFADO").Value
                    End If

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                    ' Each successful seller lookup saves the record at once through Gravar(0).
                    Call Gravar(0)
                End If

                ' The recordset is closed on both the found and not-found branches.
                TbVendedor.Close()
                TbVendedor = Nothing
            Else
                ' Non-numeric text clears the seller name and shows the required message but does
                ' not cancel.
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            ' frm_Nome is set before the search opens. The "_Vendedor" suffix makes it differ from
            ' the bare form name used for the client search.
            frm_Nome = Me.Name & "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

            ' After the search form returns, Get_Dados_Vendedor runs, and the record is saved only
            ' if the seller field then holds a number.
            Call Get_Dados_Vendedor()

            If IsNumeric(txt_Vendedor.Text) Then
                Call Gravar(0)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Cliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.GotFocus
        Call ComFocus(Me, txt_Cliente, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' Client input goes through Letras rather than Numeros, so non-numeric text can reach
        ' Validating and open the search below.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Cliente_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating
        Try
            ' An empty client only shows the required message and does not cancel validation.
            If txt_Cliente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If


            If txt_Cliente.Text <> txt_DescCampo Then
                If IsNumeric(txt_Cliente.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                    Application.DoEvents()

                    Dim TbEntidades As New Recordset
                    Dim Sql As String = String.Empty
                    Dim Ls_Filtros As String = String.Empty

                    With TbEntidades
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' A client is found when active with X_CLIENTE set and the typed text equals
                    ' either CD_ENTIDADE or NR_CPFCNPJ_SEM_FORMATO. The branch filter from
                    ' Get_Filtro_Entidade_Filial is appended.
                    Ls_Filtros = "(X_CLIENTE = 1) AND (X_ATIVO = 1) AND (CD_ENTIDADE = " & txt_Cliente.Text & " OR NR_CPFCNPJ_SEM_FORMATO = '" & txt_Cliente.Text & "')" & Get_Filtro_Entidade_Filial(Me)

                    ' When Codigo_Usuario_Vendedor is positive, Verifica_Vendedores_Entidade adds
                    ' a further condition to the filter.
                    If Codigo_Usuario_Vendedor > 0 Then
                        Ls_Filtros = Ls_Filtros & Verifica_Vendedores_Entidade()
                    End If

                    ' ISNULL turns a null NR_IE into an empty string, so the label built below
                    ' shows a blank there.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS FROM DBO.SEL_ENTIDADES WHERE " & Ls_Filtros

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbEntidades, Sql)
                    Sql = String.Empty

                    If TbEntidades.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The field is rewritten with CD_ENTIDADE, so a match on
                        ' NR_CPFCNPJ_SEM_FORMATO leaves the entity code in the box. The label then
                        ' shows name, NR_CPFCNPJ, NR_IE and city/UF.
                        txt_Cliente.Text = TbEntidades.Fields("CD_ENTIDADE").Value
                        lbl_Cliente.Text = TbEntidades.Fields("DS_ENTIDADE").Value & "  CNPJ: " & TbEntidades.Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & TbEntidades.Fields("NR_IE").Value & "  -  " & TbEntidades.Fields("DS_CIDADE").Value & "/" & TbEntidades.Fields("DS_UF").Value
                        ' The credit-limit text from Get_Limite_Credito_Extenso is appended after
                        ' the identity details, and Get_Dados_Padrao_Cliente runs only after the
                        ' label is complete.
                        lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)

                        Call Get_Dados_Padrao_Cliente()
                    End If


                    TbEntidades.Close()
                    TbEntidades = Nothing
                Else
                    If txt_Cliente.Text <> "" Then
                        ' Non-numeric text opens the client search instead of querying directly,
                        ' and afterwards a numeric field is taken to mean a client was chosen.
                        frm_Nome = Me.Name
                        Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                        If IsNumeric(txt_Cliente.Text) Then
                            Call Get_Dados_Padrao_Cliente()
                            ' The credit-limit text is appended to whatever lbl_Cliente holds once
                            ' the search returns.
                            lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                        Else
                            ' When no numeric code results from the search, field and label are
                            ' cleared and the required message is shown, without cancelling.
                            txt_Cliente.Text = ""
                            lbl_Cliente.Text = ""
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                        End If
                    Else
                        lbl_Cliente.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cliente.Click
        Try
            frm_Nome = Me.Name
            ' Runs the same client search as the validator, loading default client data only when
            ' the field ends up numeric.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            If IsNumeric(txt_Cliente.Text) Then
                Call Get_Dados_Padrao_Cliente()
            End If
            lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        ' "CHAMOU_CADASTRO" in frm_Nome and the current payment code in Codigo_Pesquisado are set
        ' before the payment form opens. A non-numeric field leaves Codigo_Pesquisado with
        ' whatever value it already held. The status and carteira links use the same pattern.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_FrPagto.Text) Then
            Codigo_Pesquisado = txt_FrPagto.Text
        End If
        Call CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    Private Sub lkb_Status_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Status.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(ed_Status.Text) Then
            Codigo_Pesquisado = ed_Status.Text
        End If
        Call CentraMDIFilho(frm_Principal, frm_Status_Global, 0)
    End Sub

    Private Sub ed_Status_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub


    Private Sub ed_Status_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
        Try

            ' Status is optional: non-numeric text, including empty, clears the description and
            ' the error without cancelling.
            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()

                Dim TbStatus As RecordSet = New Recordset
                Dim Sql As String = String.Empty

                With TbStatus
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbStatus, Sql)
                Sql = String.Empty

                ' Only an unknown numeric status code cancels validation and blanks the
                ' description.
                If TbStatus.RecordCount = 0 Then
                    lbl_Status.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Status.Text = TbStatus.Fields("DS_STATUS").Value
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                End If

                TbStatus.Close()
                TbStatus = Nothing
            Else
                lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Carteira_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Carteira.Text) Then
            Codigo_Pesquisado = txt_Carteira.Text
        End If
        Call CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            ' Printing sends a keystroke instead of calling a method. Busca_Descricao_Tecla
            ' returns the key name for Cd_Imprimir, and the braces are SendKeys syntax for a named
            ' key, so whichever handler reacts to that key does the printing.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' The search code is looked up only when it differs from txt_DescCampo, and
            ' non-numeric text just resets the status bar.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim TbPedidoTemp As RecordSet = New Recordset
                Dim Sql As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With TbPedidoTemp
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The query only checks that the code exists in TBL_PDV_PRE_VENDA. Localizar loads
                ' the full record from Codigo_Pesquisado.
                Sql = "SELECT CD_PRE_VENDA FROM DBO.TBL_PDV_PRE_VENDA WHERE (CD_PRE_VENDA = " & txt_Codigo.Text & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPedidoTemp, Sql)
                Sql = String.Empty

                If TbPedidoTemp.RecordCount > 0 Then
                    Codigo_Pesquisado = TbPedidoTemp.Fields("CD_PRE_VENDA").Value
                    Call Localizar()
                Else
                    ' An unknown code shows a message, returns focus to the field, clears it and
                    ' calls Novo(0). The form is then reset to a new entry rather than keeping the
                    ' previous record.
                    MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If txt_Codigo.Enabled Then txt_Codigo.Focus()
                    txt_Codigo.Text = ""
                    Call Novo(0)
                End If

                TbPedidoTemp.Close()
                TbPedidoTemp = Nothing
            End If
            ' "Pronto." is shown after both found and not-found lookups and after non-numeric
            ' input. The unchanged-code exit above skips this line.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
