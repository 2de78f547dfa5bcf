' Lets the user fill the billing report's lookup filters (status, stock location, PDV printer,
' technician, supplier, item type) by code or through search forms. Most code boxes follow the
' same chain: GotFocus and LostFocus call ComFocus and SemFocus, KeyPress filters typed keys,
' KeyDown opens the matching search when Cd_Campo_Pesq is pressed, and Validating turns the typed
' code into a description. Each lookup opens a client-side ADODB recordset on the shared CnBanco
' connection through Abrir_RecordSet, shows the description in a label, and reports a miss through
' Provider_Erro on frm_Principal.ErrorProvider while cancelling validation. Search buttons first
' set the shared frm_Nome and then call Centra_Pesquisa with a search form. The status lookup and
' its search depend on cmb_Relatorio, and the printer controls are enabled only by
' cmb_Exibir_Cupom_Fiscal.
Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the typed status code into lbl_Status when focus leaves the box; setting e.Cancel
    ''' keeps focus here while the code has no match or the lookup throws.
    ''' </summary>
    Private Sub txt_Status_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Status.Validating
        Dim vRs As ADODB.Recordset
        Try
            ' Text equal to txt_DescCampo skips the lookup entirely, leaving the label and error
            ' icon untouched and validation passing.
            If txt_Status.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Empty or non-numeric text is not queried; the Else branch clears the label and the
            ' error icon, so the field is accepted as blank.
            If IsNumeric(txt_Status.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                ' DoEvents lets the status-bar message repaint before the query blocks the UI
                ' thread.
                Application.DoEvents()

                Dim vSQL As String = ""

                vRs = New ADODB.Recordset
                With vRs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is set before opening so that RecordCount below gives
                    ' the real row count instead of -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' "Ordem de Serviço" and "Orçamentos" read TBL_STATUS; every other report text,
                ' including an empty one, reads TBL_STATUS_GLOBAL. btn_Status_Click uses the same
                ' split, so the two case lists must change together.
                Select Case cmb_Relatorio.Text
                    Case "Ordem de Serviço", "Orçamentos"
                        vSQL = "SELECT DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & txt_Status.Text
                    Case Else
                        vSQL = "SELECT DS_STATUS FROM DBO.TBL_STATUS_GLOBAL WHERE CD_STATUS = " & txt_Status.Text
                End Select

                ' Receives the method and form names along with vRs and the query; vRs is then
                ' read as an open recordset.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, vRs, vSQL)

                vSQL = String.Empty

                With vRs
                    ' Zero rows puts the error text on the box and cancels; a match fills the
                    ' label and clears the icon by passing an empty message.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' Closed on both branches; the Catch path goes through Fechar_Recordset
                    ' instead, since there vRs may be Nothing or not yet open.
                    .Close()
                End With

                vRs = Nothing

            Else
                lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(vRs)
            ' The method name is appended to the message, and cancelling keeps the user in the box
            ' after a failed lookup.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Opens the status search that matches the report chosen in cmb_Relatorio. If Me.Name is
    ''' "frm_Rel_Faturamento", exactly 19 characters, Mid returns it whole and frm_Nome becomes
    ''' "frm_Rel_Faturamento_Status".
    ''' </summary>
    Private Sub btn_Status_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Status.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 19) & "_Status"

            Select Case cmb_Relatorio.Text
                Case "Ordem de Serviço", "Orçamentos"
                    ' The two report types paired with TBL_STATUS in the Validating handler get
                    ' the generic search form with an empty second argument; all others get the
                    ' global status search.
                    Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
                Case Else
                    Call Centra_Pesquisa(frm_PesqStatus_Global, "frm_Status_Global", False, False)
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Localizacao_Estoque_Cadastro.GotFocus
        ' ComFocus receives the hint text and a final argument of 0; the technician and supplier
        ' boxes pass 1 instead.
        Call ComFocus(Me, txt_Localizacao_Estoque_Cadastro, "Código da Localização no Estoque.", 0)
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Localizacao_Estoque_Cadastro.LostFocus
        Call SemFocus(Me, txt_Localizacao_Estoque_Cadastro, 1)
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the search button's click handler
            ' directly, passing the KeyEventArgs as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Localizacao_Estoque_Cadastro_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyPress
        ' The character code goes through Numeros and the returned code replaces the key, so
        ' Numeros decides which keys reach the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup flow as the status box, against a single location table with no dependence on
    ''' the report type.
    ''' </summary>
    Private Sub txt_Localizacao_Estoque_Cadastro_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Localizacao_Estoque_Cadastro.Validating
        Dim vRs As ADODB.Recordset
        Try
            If txt_Localizacao_Estoque_Cadastro.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Localizacao_Estoque_Cadastro.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Localização Estoque."
                Application.DoEvents()

                Dim vSQL As String

                vRs = New ADODB.Recordset
                With vRs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                vSQL = "SELECT DS_LOCALIZACAO FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE WHERE CD_LOCALIZACAO = " & txt_Localizacao_Estoque_Cadastro.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, vRs, vSQL)

                vSQL = String.Empty

                With vRs
                    ' On a miss the error is shown and focus is held, while
                    ' lbl_Localizacao_Estoque_Cadastro keeps whatever it last showed.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Localizacao_Estoque_Cadastro.Text = .Fields("DS_LOCALIZACAO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                vRs = Nothing

            Else
                lbl_Localizacao_Estoque_Cadastro.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(vRs)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_Localizacao_Estoque_Cadastro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Localizacao_Estoque_Cadastro.Click
        Try
            ' No suffix is added to frm_Nome here, unlike the status, technician and supplier
            ' searches, so it holds only the 19-character prefix.
            frm_Nome = Mid(Me.Name, 1, 19)

            Call Centra_Pesquisa(frm_PesqMateriais_Localizacao_Estoque, "frm_Materiais_Localizacao_Estoque", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Impressora_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Impressora.GotFocus
        ' Hint text for the PDV printer code; this box can only receive focus while
        ' cmb_Exibir_Cupom_Fiscal has index 1 selected.
        Call ComFocus(Me, txt_Impressora, "Código da Impressora PDV.", 0)
    End Sub

    Private Sub txt_Impressora_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Impressora.LostFocus
        Call SemFocus(Me, txt_Impressora, 1)
    End Sub

    Private Sub txt_Impressora_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Impressora.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Impressora_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Impressora_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Impressora.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup flow as the other code boxes, but it blanks more on failure, as noted on each
    ''' branch below.
    ''' </summary>
    Private Sub txt_Impressora_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Impressora.Validating
        Dim vRs As ADODB.Recordset
        Try
            If txt_Impressora.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Impressora.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Impressora PDV."
                Application.DoEvents()

                Dim vSQL As String

                vRs = New ADODB.Recordset
                With vRs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                vSQL = "SELECT DS_IMPRESSORA FROM DBO.TBL_PDV_IMPRESSORAS WHERE CD_IMPRESSORA = " & txt_Impressora.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, vRs, vSQL)

                vSQL = String.Empty

                With vRs
                    ' A miss also blanks lbl_Impressora, so no earlier printer description stays
                    ' beside an unmatched code.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        lbl_Impressora.Text = ""
                        e.Cancel = True
                    Else
                        lbl_Impressora.Text = .Fields("DS_IMPRESSORA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                vRs = Nothing

            Else
                ' Non-numeric text is erased from the box itself, not just from the label, so the
                ' printer code is either a numeric value or empty.
                lbl_Impressora.Text = ""
                txt_Impressora.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(vRs)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_Impressora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Impressora.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 19)

            Call Centra_Pesquisa(frm_PesqPDV_Impressoras, "frm_PDV_Impressoras", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only index 1 enables the printer button, caption and box; any other index, including -1 with
    ''' nothing selected, disables them and erases both the code and its description, so no printer
    ''' value stays in a disabled box.
    ''' </summary>
    Private Sub cmb_Exibir_Cupom_Fiscal_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Exibir_Cupom_Fiscal.SelectedValueChanged
        If cmb_Exibir_Cupom_Fiscal.SelectedIndex = 1 Then
            btn_Impressora.Enabled = True
            lab_Impressora.Enabled = True
            txt_Impressora.Enabled = True
        Else
            btn_Impressora.Enabled = False
            lab_Impressora.Enabled = False
            txt_Impressora.Enabled = False

            txt_Impressora.Text = ""
            lbl_Impressora.Text = ""
        End If
    End Sub

    Private Sub txt_Tecnico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tecnico.GotFocus
        ' The technician box passes 1 as the last ComFocus argument, like the supplier box and
        ' unlike the others.
        Call ComFocus(Me, txt_Tecnico, "Código do Técnico.", 1)
    End Sub

    Private Sub txt_Tecnico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tecnico.LostFocus
        Call SemFocus(Me, txt_Tecnico, 1)
    End Sub

    Private Sub txt_Tecnico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tecnico.KeyPress
        ' Numeric-only filtering through Numeros, the same as the location and printer boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tecnico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tecnico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Tecnico_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the technician in TBL_ENTIDADES with extra conditions, filling lbl_Tecnico with
    ''' DS_ENTIDADE on a match.
    ''' </summary>
    Private Sub txt_Tecnico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tecnico.Validating
        Dim vRs As ADODB.Recordset
        Try
            If txt_Tecnico.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Tecnico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Técnico."
                Application.DoEvents()

                Dim vSQL As String

                vRs = New ADODB.Recordset
                With vRs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Besides the code, the row must have X_FUNCIONARIO = 1 and pass the clause
                ' appended from Funcoes.Get_Filtro_Entidade_Filial(Me), so a code that exists in
                ' the table can still be rejected here.
                vSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Tecnico.Text & " AND X_FUNCIONARIO = 1" & Funcoes.Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, vRs, vSQL)

                vSQL = String.Empty

                With vRs
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tecnico.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                vRs = Nothing

            Else
                lbl_Tecnico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(vRs)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_Tecnico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tecnico.Click
        Try
            ' The "_Tecnico" suffix gives frm_Nome "frm_Rel_Faturamento_Tecnico" under the
            ' 19-character name above, and the generic entity search opens with an empty second
            ' argument.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Tecnico"

            Call Centra_Pesquisa(frm_PesqEntidades, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Fornecedor_Principal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor_Principal.GotFocus
        Call ComFocus(Me, txt_Fornecedor_Principal, "Código do Fornecedor Principal do Produto.", 1)
    End Sub

    Private Sub txt_Fornecedor_Principal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor_Principal.LostFocus
        Call SemFocus(Me, txt_Fornecedor_Principal, 1)
    End Sub

    Private Sub txt_Fornecedor_Principal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor_Principal.KeyPress
        ' Keys go through Letras with True instead of Numeros, because this box also accepts
        ' non-numeric text, which the Validating handler turns into a search.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Fornecedor_Principal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor_Principal.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Fornecedor_Principal_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts either an entity code or a document number, rewrites the box to the entity code, and
    ''' fills a composite description label.
    ''' </summary>
    Private Sub txt_Fornecedor_Principal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor_Principal.Validating
        Dim vRs As ADODB.Recordset
        Try
            If txt_Fornecedor_Principal.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Fornecedor_Principal.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                Application.DoEvents()

                Dim vSQL As String

                vRs = New ADODB.Recordset
                With vRs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Numeric text matches CD_ENTIDADE or NR_CPFCNPJ after
                ' DBO.LIMPAR_CNPJ_ALFANUMERICO, compared as a quoted string, and the row must have
                ' X_FORNECEDOR = 1; ISNULL makes a missing NR_IE an empty string so that field
                ' concatenates cleanly into the label.
                vSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS FROM DBO.SEL_FORNECEDORES WHERE (CD_ENTIDADE = " & txt_Fornecedor_Principal.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Fornecedor_Principal.Text & "') AND X_FORNECEDOR = 1"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, vRs, vSQL)

                vSQL = String.Empty

                With vRs
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Principal, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A document-number match is replaced by the entity code. For example,
                        ' typing digits that equal the NR_CPFCNPJ of entity 57 leaves "57" in the
                        ' box; with several matches the first row's values are used.
                        Me.txt_Fornecedor_Principal.Text = .Fields("CD_ENTIDADE").Value
                        ' The label combines name, NR_CPFCNPJ, NR_IE, city and state as "name
                        ' CNPJ: …  INSC. ESTADUAL: …  -  city/UF".
                        Me.lbl_Fornecedor_Principal.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE").Value & "  -  " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Principal, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                vRs = Nothing

            ElseIf txt_Fornecedor_Principal.Text <> "" Then
                frm_Nome = Mid(Me.Name, 1, 19) & "_Fornecedor"

                Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

                If Not IsNumeric(txt_Fornecedor_Principal.Text) Then
                    txt_Fornecedor_Principal.Text = ""
                    Me.lbl_Fornecedor_Principal.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Principal, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Empty text clears the description and error icon, leaving the supplier filter
                ' unset.
                Me.lbl_Fornecedor_Principal.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Principal, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(vRs)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_Fornecedor_Principal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Fornecedor_Principal.Click
        Try
            ' The "_Fornecedor" suffix and "frm_Fornecedor" argument are the same ones the
            ' Validating handler uses when it opens this search for typed text.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Fornecedor"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Item_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Item.GotFocus
        ' Hint text for the item-type code, with 0 as the last ComFocus argument like the location
        ' and printer boxes.
        Call ComFocus(Me, txt_Tipo_Item, "Código do Tipo de Item.", 0)
    End Sub

    Private Sub txt_Tipo_Item_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Item.LostFocus
        Call SemFocus(Me, txt_Tipo_Item, 1)
    End Sub

    Private Sub txt_Tipo_Item_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Item.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key opens the item-type search through the button handler, the same
                ' as the other code boxes.
                Call btn_Tipo_Item_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Item_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Item.KeyPress
        ' Numeric-only filtering through Numeros, like every code box here except the supplier
        ' box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
