' Holds part of the order-service grouping form's event handlers. An unmark-all button clears the
' grouping flag on the current user's rows in a temporary table and reloads the grid. A pair of
' emission-date filter boxes keep the final date in step with the initial date. Lookup fields for
' payment method, technician, boleto payment method and boleto wallet each check the typed code
' against the database through an ADODB recordset on the shared connection CnBanco. They show the
' description in a label and report problems through frm_Principal's ErrorProvider and status bar.
' Each lookup field's search key and button set frm_Nome to a field-specific suffix before opening
' a search form, and the execute button hands all the work to Agrupa_Titulos.
Imports ADODB

Partial Public Class frm_Ordem_Servico_Agrupamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Unmarks every order of the logged-in user at once, then reloads the grid so it reflects the
    ''' new state.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Pedidos."
            ' Yields to the message loop so the status text repaints before the blocking database
            ' call runs.
            Application.DoEvents()
            ' Touches only rows whose CD_USUARIO equals Codigo_Usuario, so other users' marks in
            ' the shared temporary table are left alone; for user 7 the statement ends in "WHERE
            ' CD_USUARIO = 7".
            CnBanco.Execute("UPDATE DBO.TMP_ORDEM_SERVICO_AGRUPAMENTO SET X_AGRUPAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario &
                            "")
            ' The filter keeps rows with a positive order code and positive total for this user
            ' with X_AGRUPAR = 0, which after the update above is every such row of the user.
            Carrega_Grid(False, "(CD_ORDEM > 0) AND (VL_TOTAL > 0) AND (CD_USUARIO = " & Codigo_Usuario & ") AND (X_AGRUPAR = 0)")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any exception is passed to Trata_Erros with the message plus the running method's
            ' name, found by reflection, and the form name; every handler in this file reports
            ' errors the same way.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "'TextBox' Data Inicial do Filtro"
    Private Sub txt_DtInicial_Emissao_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtInicial_Emissao.GotFocus
        ComFocus(Me, txt_DtInicial_Emissao, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_Emissao_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtInicial_Emissao.LostFocus
        SemFocus(Me, txt_DtInicial_Emissao, 1)
    End Sub

    Private Sub txt_DtInicial_Emissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial_Emissao.KeyPress
        ' The typed character's code is passed through Numeros and the result becomes the key
        ' actually entered, so whatever Numeros returns replaces the keystroke; the same filter is
        ' used on every code and date box below.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Emissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial_Emissao.Validating
        Try
            If Trim(txt_DtInicial_Emissao.Text) <> "" Then
                ' Format_Data gets both the control and its text; a False result cancels
                ' validation so focus stays in the box and the final date is not touched.
                If Format_Data(txt_DtInicial_Emissao, txt_DtInicial_Emissao.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' A valid initial date is copied into the final date, overwriting whatever was
                    ' there, so a one-day range is the default after each edit of the initial
                    ' date.
                    txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
                End If
            Else
                ' Clearing the initial date also clears the final date, leaving the filter without
                ' a range.
                txt_DtFinal_Emissao.Text = ""
            End If

            ' Reached only when the date was accepted or blank; it clears the icons on both boxes,
            ' including any "final before initial" error set earlier by the final-date handler.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "'TextBox' Data Final do Filtro"
    Private Sub txt_DtFinal_Emissao_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtFinal_Emissao.GotFocus
        ComFocus(Me, txt_DtFinal_Emissao, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtFinal_Emissao_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtFinal_Emissao.LostFocus
        SemFocus(Me, txt_DtFinal_Emissao, 1)
    End Sub

    Private Sub txt_DtFinal_Emissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal_Emissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the final date's format and its order against the initial date; a blank final date is
    ''' filled from the initial date instead of being flagged.
    ''' </summary>
    Private Sub txt_DtFinal_Emissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal_Emissao.Validating
        Try
            If Trim(txt_DtFinal_Emissao.Text) <> "" Then
                If Format_Data(txt_DtFinal_Emissao, txt_DtFinal_Emissao.Text) = False Then
                    ' An invalid format keeps focus in the box; the date order check below runs
                    ' only for a well-formed final date.
                    e.Cancel = True
                Else
                    'Validações. 
                    If IsDate(txt_DtInicial_Emissao.Text) AndAlso CDate(txt_DtFinal_Emissao.Text) < CDate(txt_DtInicial_Emissao.Text) Then
                        ' Shown when, for example, the initial date is 10/03 and the final is
                        ' 05/03. Only the icon is set here and e.Cancel stays False, so the user
                        ' can still leave the box with the range reversed.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, _
                                      "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                If IsDate(txt_DtFinal_Emissao.Text) = False Then
                    ' The text is blank in this branch, so IsDate is False and the initial date's
                    ' text, blank or not, is always copied back in.
                    txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        ' Wired to btn_Executar's click; all of the grouping work is done by Agrupa_Titulos.
        Agrupa_Titulos()
    End Sub

#Region "'TextBox' Forma de Pagamento da Ordem de Serviço"
    Private Sub txt_FrPagto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the search exactly as the button would,
            ' passing the key event arguments as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_FrPagto_Click(sender, e) 'Botão de Pesquisa.
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely, leaving the label and error
            ' icon as they were.
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub 'Foi tratada a pesquisa.

            ' Non-numeric or empty text takes the Else branch, which clears the description and
            ' any error without cancelling, so this field is optional.
            If IsNumeric(txt_FrPagto.Text) Then  'Se o código é numérico.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim rdsRs As New ADODB.Recordset
                rdsRs.ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real number of rows; the zero
                ' check below depends on it.
                rdsRs.CursorLocation = CursorLocationEnum.adUseClient

                Dim strSql As String

                ' When validarFiliaisCarteiraPagamento is set, the query text comes from
                ' ValidarFiliaisFormaPagamento; otherwise the inline query accepts only active
                ' payment methods (X_ATIVO = 1). A numeric value outside the Integer range makes
                ' CInt throw, which lands in the Catch and reaches Trata_Erros.
                If validarFiliaisCarteiraPagamento Then

                    strSql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else

                    strSql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_ATIVO = 1)"

                End If

                ' Either query is expected to return a DS_FORMA_PAGAMENTO column, since that field
                ' is read below.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rdsRs, strSql)
                strSql = String.Empty
                If rdsRs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    ' An unknown or inactive code keeps focus in the box until it is corrected or
                    ' made non-numeric.
                    e.Cancel = True
                Else
                    ' Only the first returned row's description is shown when the query returns
                    ' several.
                    lbl_FrPagto.Text = rdsRs.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed on both branches; an exception before this point skips
                ' the close and goes straight to the Catch.
                rdsRs.Close()
                rdsRs = Nothing

            Else    'Se o código não for numérico.
                lbl_FrPagto.Text = "" 'Limpa o 'label' de 'Descrição da Condição de Pagamento'.
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As System.Object, e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' frm_Nome gets the form name plus a suffix naming the field that started the search;
            ' each lookup button here uses its own suffix (_FrPagto, _Tecnico, _FrPagto_OS,
            ' _Carteira_OS).
            frm_Nome = Me.Name & "_FrPagto"

            ' Opens the generic search form with "frm_Forma_Pagamento" as its second argument; the
            ' wallet lookup reuses the same search form with "frm_Carteira".
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "'TextBox' Técnico Responsável da Ordem de Serviço"
    Private Sub txt_Tecnico_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Tecnico.GotFocus
        ComFocus(Me, txt_Tecnico, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Tecnico_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Tecnico.LostFocus
        SemFocus(Me, txt_Tecnico, 1)
    End Sub

    Private Sub txt_Tecnico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tecnico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tecnico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tecnico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Tecnico_Click(sender, e) 'Botão de Pesquisa.
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tecnico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tecnico.Validating
        Try
            If txt_Tecnico.Text = txt_DescCampo Then Exit Sub 'Foi tratada a pesquisa.

            ' Works like the payment-method check, but against entities, and there is no alternate
            ' query path.
            If IsNumeric(txt_Tecnico.Text) Then  'Se o código é numérico.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Técnico."
                Application.DoEvents()

                Dim rdsRs As New ADODB.Recordset
                Dim strSql As String

                With rdsRs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only entities flagged X_FUNCIONARIO = 1 qualify. The text from
                    ' Get_Filtro_Entidade_Filial(Me) is appended directly after that condition
                    ' with no separator, so whatever it returns becomes part of the WHERE clause
                    ' as-is.
                    strSql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES " & _
                    "WHERE CD_ENTIDADE = " & txt_Tecnico.Text & " AND X_FUNCIONARIO = 1" & Get_Filtro_Entidade_Filial(Me)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rdsRs, strSql)
                    strSql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' An unknown code, or one excluded by the employee flag or the appended
                        ' filter, keeps focus in the box.
                        e.Cancel = True
                    Else
                        lbl_Tecnico.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rdsRs = Nothing
            Else    'Se o código não for numérico.
                lbl_Tecnico.Text = "" 'Limpa o 'label' de 'Descrição da Entidade'.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tecnico_Click(sender As System.Object, e As System.EventArgs) Handles btn_Tecnico.Click
        Try
            frm_Nome = Me.Name & "_Tecnico"

            ' Uses the entity search form with an empty second argument, unlike the payment and
            ' wallet lookups, which use the generic search form.
            Centra_Pesquisa(frm_PesqEntidades, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "'TextBox' Forma de Pagamento do Boleto Ordem de Serviço"
    Private Sub txt_FrPagto_Boleto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto_OS.GotFocus
        ComFocus(Me, txt_FrPagto_OS, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_Boleto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto_OS.LostFocus
        SemFocus(Me, txt_FrPagto_OS, 1)
    End Sub

    Private Sub txt_FrPagto_Boleto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto_OS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_Boleto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto_OS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_FrPagto_Boleto_Click(sender, e) 'Botão de Pesquisa.
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_Boleto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto_OS.Validating

        Try
            ' Empty text makes this field mandatory: the error icon is set and the label cleared,
            ' but e.Cancel stays False, so focus can leave while the field is blank.
            If txt_FrPagto_OS.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_OS, "Código da Forma de Pagamento do Boleto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto_OS.Text = "" 'Limpa o 'label' de 'Descrição da Condição de Pagamento'.
                Exit Sub
            End If

            ' The check against txt_DescCampo comes after the empty test, so an empty box is
            ' always flagged even if txt_DescCampo is empty too.
            If txt_FrPagto_OS.Text = txt_DescCampo Then Exit Sub 'Foi tratada a pesquisa.

            If IsNumeric(txt_FrPagto_OS.Text) Then  'Se o código é numérico.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim rdsRs As New ADODB.Recordset
                rdsRs.ActiveConnection = CnBanco
                rdsRs.CursorLocation = CursorLocationEnum.adUseClient

                Dim strSql As String

                ' Uses the same two query paths as the order's own payment-method field, keyed on
                ' the boleto box's value.
                If validarFiliaisCarteiraPagamento Then

                    strSql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto_OS.Text), False, False)
                Else

                    strSql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto_OS.Text & " AND (X_ATIVO = 1)"
                End If
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rdsRs, strSql)
                strSql = String.Empty
                If rdsRs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_OS, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Only a numeric code that returns no rows cancels; the blank and non-numeric
                    ' cases above and below only show the icon.
                    e.Cancel = True
                Else
                    lbl_FrPagto_OS.Text = rdsRs.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_OS, "", ErrorIconAlignment.MiddleLeft)
                End If
                rdsRs.Close()
                rdsRs = Nothing

            Else    'Se o código não for numérico.

                lbl_FrPagto_OS.Text = "" 'Limpa o 'label' de 'Descrição da Condição de Pagamento'.
                ' Non-numeric text gets the same "required" message as an empty box, unlike the
                ' order's payment-method field, which clears its error for non-numeric text.
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_OS, "Código da Forma de Pagamento do Boleto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_FrPagto_Boleto_Click(sender As System.Object, e As System.EventArgs) Handles btn_FrPagto_OS.Click
        Try
            frm_Nome = Me.Name & "_FrPagto_OS"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "'TextBox' do Boleto da Ordem de Serviço"
    Private Sub txt_Carteira_Boleto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira_OS.GotFocus
        ComFocus(Me, txt_Carteira_OS, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_Boleto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira_OS.LostFocus
        SemFocus(Me, txt_Carteira_OS, 1)
    End Sub

    Private Sub txt_Carteira_Boleto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira_OS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_Boleto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira_OS.KeyDown
        Try
            ' Routes to btn_Carteira_Click, not btn_Carteira_Boleto_Click below, so this key can
            ' start a different search than the wallet button beside the box.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Carteira_Click(sender, e) 'Botão de pesquisa.
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as the boleto payment-method check: blank or non-numeric text is
    ''' flagged as required without cancelling, and a numeric code with no matching wallet cancels.
    ''' </summary>
    Private Sub txt_Carteira_Boleto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira_OS.Validating
        Try
            If txt_Carteira_OS.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_OS, "Código da Carteira do Boleto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira_OS.Text = ""
                Exit Sub
            End If

            If txt_Carteira_OS.Text = txt_DescCampo Then Exit Sub 'Foi tratada a pesquisa.

            If IsNumeric(txt_Carteira_OS.Text) Then  'Se o código é numérico.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim rdsRs As New ADODB.Recordset
                rdsRs.ActiveConnection = CnBanco
                rdsRs.CursorLocation = CursorLocationEnum.adUseClient

                Dim strSql As String

                If validarFiliaisCarteiraPagamento Then

                    ' With validarFiliaisCarteiraPagamento set, ValidarFiliaisCarteira builds the
                    ' query; otherwise only active wallets (X_ATIVO = 1) match. The result must
                    ' expose DS_CARTEIRA.
                    strSql = ValidarFiliaisCarteira(CInt(txt_Carteira_OS.Text), False, False)
                Else

                    strSql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira_OS.Text & " AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rdsRs, strSql)
                strSql = String.Empty
                If rdsRs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_OS, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Focus stays in the box until a wallet code that returns rows is entered or
                    ' the text stops being numeric.
                    e.Cancel = True
                Else
                    lbl_Carteira_OS.Text = rdsRs.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_OS, "", ErrorIconAlignment.MiddleLeft)
                End If
                rdsRs.Close()
                rdsRs = Nothing
            Else    'Se o código não for numérico.
                lbl_Carteira_OS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_OS, "Código da Carteira do Boleto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Boleto_Click(sender As System.Object, e As System.EventArgs) Handles btn_Carteira_OS.Click
        Try

            ' The _Carteira_OS suffix tags this search as started from the boleto wallet box.
            frm_Nome = Me.Name & "_Carteira_OS"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Situação da Ordem de Serviço"
    Private Sub txt_Status_Situacao_OS_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Status_Situacao_OS.GotFocus
        ' The last argument is 1 here, as for the other code fields, while the two date boxes pass
        ' 0.
        ComFocus(Me, txt_Status_Situacao_OS, "Código da Situação.", 1)
    End Sub

    Private Sub txt_Status_Situacao_OS_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Status_Situacao_OS.LostFocus
        SemFocus(Me, txt_Status_Situacao_OS, 1)
    End Sub

    Private Sub txt_Status_Situacao_OS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status_Situacao_OS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Situacao_OS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Status_Situacao_OS.KeyDown
        Try
            ' The search key routes to btn_Status_Situacao_Click, using the same Cd_Campo_Pesq
            ' convention as the other lookup fields.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Status_Situacao_Click(sender, e) 'Botão de Pesquisa.
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
