' Handles the events of the form's tax-setup fields: PIS/COFINS entry tax situation, the Dacon PIS
' and Cofins rates and product code, and the cost centre and management account for withheld PIS,
' Cofins and ISS. Each lookup field follows one path: KeyPress filters keys, GotFocus and
' LostFocus call ComFocus and SemFocus, and a search key or button sets the shared frm_Nome before
' opening a search form through Centra_Pesquisa. Its Validating handler queries the shared CnBanco
' connection by the typed code and shows the description in the matching label. An unknown code
' cancels validation so focus stays put, and non-numeric text clears the label.
Imports System.ComponentModel
Imports ADODB
Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the typed tax-situation code to its description when the box loses focus. There are
    ''' three outcomes: a found code fills the label, an unknown numeric code blocks leaving the
    ''' box, and any non-numeric text clears the label.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Entrada_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Dacon_SitTributaria_PIS_COFINS_Entrada.Validating
        Try
            ' When the box text equals Txt_DescCampo, nothing is queried or changed, so the label
            ' and error icon keep whatever they showed before.
            If txt_Dacon_SitTributaria_PIS_COFINS_Entrada.Text = Txt_DescCampo Then Exit Sub

            ' IsNumeric is false for empty text, so clearing the box goes to the Else branch.
            ' There the label is blanked without an error, and focus may leave.
            If IsNumeric(txt_Dacon_SitTributaria_PIS_COFINS_Entrada.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária PIS/COFINS Entrada."
                ' Lets the status bar repaint with the waiting message before the query blocks the
                ' UI thread.
                Application.DoEvents()

                Dim Rst_Sql As New ADODB.Recordset
                Dim StrSql As String

                With Rst_Sql
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fetch the rows locally, which gives
                    ' RecordCount a real count; with a server-side cursor it can be -1, and the
                    ' zero test below would never match.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The code is appended unquoted, as a number. For example, typing 5 yields
                    ' "... WHERE CD_SITTRIBUTARIA_PIS_COFINS = 5", with no company filter, unlike
                    ' the cost-centre and account lookups.
                    StrSql = "SELECT DS_SITTRIBUTARIA_PIS_COFINS " & _
                             "FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS " & _
                                "WHERE CD_SITTRIBUTARIA_PIS_COFINS = " & txt_Dacon_SitTributaria_PIS_COFINS_Entrada.Text

                    ' Opens the recordset through the shared helper, passing this handler's name
                    ' and the form name along with the query text.
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Sql, StrSql)

                    StrSql = String.Empty

                    ' Zero rows means the code does not exist in the tax-situation table.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_PIS_COFINS_Entrada, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the box until a valid code,
                        ' non-numeric text or Txt_DescCampo is entered.
                        e.Cancel = True

                    Else

                        ' Only the first row's description is read; any further rows for the same
                        ' code are ignored.
                        lbl_Dacon_SitTributaria_PIS_COFINS_Entrada.Text = .Fields("DS_SITTRIBUTARIA_PIS_COFINS").Value
                        ' Passing an empty message removes an error icon left by an earlier failed
                        ' lookup.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_PIS_COFINS_Entrada, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst_Sql = Nothing
                End With
            Else

                ' Non-numeric input blanks the description and clears the icon, but does not
                ' cancel, so the field can be left without a code.
                lbl_Dacon_SitTributaria_PIS_COFINS_Entrada.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_PIS_COFINS_Entrada, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            ' Errors are reported with the handler name. e.Cancel is left as it was, so an
            ' exception before the lookup does not hold focus.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Opens the generic search form for the tax situation; the chosen value comes back through
    ''' code not in this handler.
    ''' </summary>
    Private Sub btn_Dacon_SitTributaria_PIS_COFINS_Entrada_Click(sender As Object, e As EventArgs) Handles btn_Dacon_SitTributaria_PIS_COFINS_Entrada.Click
        Try
            ' frm_Nome is shared state read after this call. The suffix, appended to the form's
            ' Name, tells this field apart from the other lookups that open search forms.
            frm_Nome = Me.Name & "_Dacon_SitTributaria_PIS_COFINS_Entrada"
            ' The empty second argument contrasts with the cost-centre buttons, which pass
            ' "frm_Centro_Custos" with their search form.
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Dacon_AlPis_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_AlPis.GotFocus

        ' Same focus pattern as the other boxes; the text is the caption passed to ComFocus for
        ' this field.
        Call ComFocus(Me, txt_Dacon_AlPis, "Alíquota Pis Dacon.", 0)

    End Sub
    Private Sub txt_Dacon_AlPis_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_AlPis.KeyPress

        ' The character NumerosD returns, given the key code and the box's current text, replaces
        ' the typed one. ActiveControl is used rather than txt_Dacon_AlPis, which is the same box
        ' while it has focus.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub
    Private Sub txt_Dacon_AlPis_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_AlPis.LostFocus

        Call SemFocus(Me, txt_Dacon_AlPis, 1)

    End Sub
    ''' <summary>
    ''' Rate boxes are not looked up in the database; validation only reformats.
    ''' </summary>
    Private Sub txt_Dacon_AlPis_Validating(sender As Object, e As CancelEventArgs) Handles txt_Dacon_AlPis.Validating
        Try
            ' The Txt_DescCampo text skips reformatting, as in the lookup fields.
            If txt_Dacon_AlPis.Text = Txt_DescCampo Then Exit Sub

            ' Formata_Campos is form-wide, so editing either rate box runs the same formatting
            ' routine.
            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Dacon_AlCofins_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_AlCofins.GotFocus

        Call ComFocus(Me, txt_Dacon_AlCofins, "Alíquota Cofins Dacon.", 0)

    End Sub
    Private Sub txt_Dacon_AlCofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_AlCofins.KeyPress

        ' Same filter as the PIS rate box, with the current text of the focused box passed to
        ' NumerosD.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub
    Private Sub txt_Dacon_AlCofins_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_AlCofins.LostFocus

        Call SemFocus(Me, txt_Dacon_AlCofins, 1)

    End Sub
    ''' <summary>
    ''' Mirrors the PIS rate validation; both boxes funnel into Formata_Campos.
    ''' </summary>
    Private Sub txt_Dacon_AlCofins_Validating(sender As Object, e As CancelEventArgs) Handles txt_Dacon_AlCofins.Validating
        Try
            If txt_Dacon_AlCofins.Text = Txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Dacon_Codigo_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_Codigo_Produto.GotFocus

        Call ComFocus(Me, txt_Dacon_Codigo_Produto, "Código do Produto Dacon - Alíquota Diferenciada.", 0)

    End Sub
    ''' <summary>
    ''' The product code has no Validating handler here, so whatever passes the key filter is kept
    ''' unchecked.
    ''' </summary>
    Private Sub txt_Dacon_Codigo_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_Codigo_Produto.KeyPress

        ' Unlike the numeric filters, Letras takes and returns the Char directly, with no Int32
        ' round trip.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_Dacon_Codigo_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_Codigo_Produto.LostFocus

        Call SemFocus(Me, txt_Dacon_Codigo_Produto, 1)

    End Sub
#Region "Centro de Custo PIS Retido"
    Private Sub txt_Centro_Custo_Pis_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Pis_Retido.GotFocus

        ' The same caption is used for the Cofins and ISS withheld cost-centre boxes.
        Call ComFocus(Me, txt_Centro_Custo_Pis_Retido, "Código do Centro de Custos de Venda.", 0)

    End Sub
    Private Sub txt_Centro_Custo_Pis_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Pis_Retido.LostFocus

        Call SemFocus(Me, txt_Centro_Custo_Pis_Retido, 1)

    End Sub
    Private Sub txt_Centro_Custo_Pis_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo_Pis_Retido.KeyPress

        ' Numeros works on the key's integer code, and its result is turned back into the
        ' character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Centro_Custo_Pis_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo_Pis_Retido.KeyDown
        Try
            ' Pressing the key whose code equals Cd_Campo_Pesq runs the same path as clicking the
            ' search button. The KeyEventArgs is passed where EventArgs is expected.
            If e.KeyCode = CInt(Cd_Campo_Pesq) Then Call btn_Centro_Custo_Pis_Retido_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as the tax-situation lookup, but restricted to the current company and to
    ''' active cost centres.
    ''' </summary>
    Private Sub txt_Centro_Custo_Pis_Retido_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo_Pis_Retido.Validating
        Try
            If txt_Centro_Custo_Pis_Retido.Text = Txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Centro_Custo_Pis_Retido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()

                Dim Rst_Sql As New ADODB.Recordset
                Dim StrSql As String

                With Rst_Sql
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' For example, typing 12 builds "... WHERE CD_CENTRO_CUSTO = 12 AND CD_EMPRESA
                    ' = " plus Codigo_Empresa plus " AND X_ATIVO = 1". An inactive cost centre
                    ' therefore counts as not found.
                    StrSql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " & _
                             "WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Pis_Retido.Text & " AND " & _
                             "CD_EMPRESA = " & Codigo_Empresa & " AND " & _
                             "X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Sql, StrSql)

                    StrSql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Pis_Retido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Also blocks codes that exist only for another company or are inactive.
                        e.Cancel = True

                    Else

                        lbl_Centro_Custo_Pis_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Pis_Retido, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst_Sql = Nothing
                End With
            Else

                ' Non-numeric text clears the description with no error, as in the other lookups.
                lbl_Centro_Custo_Pis_Retido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Pis_Retido, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            ' Exceptions are routed to Trata_Erros without cancelling validation.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Centro_Custo_Pis_Retido_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo_Pis_Retido.Click
        Try
            ' The Conta Gerencial PIS button sets the same suffix, so these two calls differ only
            ' in the search form passed to Centra_Pesquisa.
            frm_Nome = Me.Name & "_Pis_Retido"
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_Pis_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Pis_Retido.GotFocus

        ' Unlike the cost-centre boxes, this one passes 1 rather than 0 as ComFocus's last
        ' argument.
        Call ComFocus(Me, txt_Conta_Gerencial_Pis_Retido, "Código da Conta Gerencial.", 1)

    End Sub
    Private Sub txt_Conta_Gerencial_Pis_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Pis_Retido.LostFocus

        Call SemFocus(Me, txt_Conta_Gerencial_Pis_Retido, 1)

    End Sub
    Private Sub txt_Conta_Gerencial_Pis_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial_Pis_Retido.KeyDown
        Try
            ' The search key opens the management-account search, the same as the button.
            If e.KeyCode = CInt(Cd_Campo_Pesq) Then Call btn_Conta_Gerencial_Pis_Retido_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_Pis_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial_Pis_Retido.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Conta_Gerencial_Pis_Retido_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Gerencial_Pis_Retido.Validating
        Try
            ' Txt_DescCampo skips the lookup and leaves the label untouched.
            If txt_Conta_Gerencial_Pis_Retido.Text = Txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Gerencial_Pis_Retido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                Application.DoEvents()

                Dim Rst_Sql As New ADODB.Recordset
                Dim StrSql As String

                With Rst_Sql
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Filtered by company only; unlike the cost-centre query, there is no X_ATIVO
                    ' condition, so any account row for the company resolves.
                    StrSql = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL " & _
                             "WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Pis_Retido.Text & " AND " & _
                             "CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Sql, StrSql)

                    StrSql = String.Empty

                    ' Zero rows means no account with this code exists for Codigo_Empresa.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Pis_Retido, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' Fills the label from the first matching row.
                        lbl_Conta_Gerencial_Pis_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Pis_Retido, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst_Sql = Nothing
                End With
            Else

                ' Empty or non-numeric text clears the description and any error icon.
                lbl_Conta_Gerencial_Pis_Retido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Pis_Retido, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Conta_Gerencial_Pis_Retido_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial_Pis_Retido.Click
        Try
            ' Same suffix as the PIS cost-centre button. Here
            ' frm_PesqContabil_Plano_Contas_Gerencial is opened with an empty second argument.
            frm_Nome = Me.Name & "_Pis_Retido"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region
#Region "Centro de Custo Cofins Retido"
    Private Sub txt_Centro_Custo_Cofins_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Cofins_Retido.GotFocus

        ' The Cofins withheld block duplicates the PIS withheld block; only the controls and the
        ' frm_Nome suffix differ.
        Call ComFocus(Me, txt_Centro_Custo_Cofins_Retido, "Código do Centro de Custos de Venda.", 0)

    End Sub
    Private Sub txt_Centro_Custo_Cofins_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Cofins_Retido.LostFocus

        Call SemFocus(Me, txt_Centro_Custo_Cofins_Retido, 1)

    End Sub
    Private Sub txt_Centro_Custo_Cofins_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo_Cofins_Retido.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Centro_Custo_Cofins_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo_Cofins_Retido.KeyDown
        Try
            ' Routes the search key to the Cofins cost-centre button handler.
            If e.KeyCode = CInt(Cd_Campo_Pesq) Then Call btn_Centro_Custo_Cofins_Retido_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Same company and active-row restrictions as the PIS withheld cost-centre lookup.
    ''' </summary>
    Private Sub txt_Centro_Custo_Cofins_Retido_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo_Cofins_Retido.Validating
        Try
            If txt_Centro_Custo_Cofins_Retido.Text = Txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Centro_Custo_Cofins_Retido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()

                Dim Rst_Sql As New ADODB.Recordset
                Dim StrSql As String

                With Rst_Sql
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The query is identical to the PIS version apart from the source box, so both
                    ' fields accept the same set of codes.
                    StrSql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " & _
                             "WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Cofins_Retido.Text & " AND " & _
                             "CD_EMPRESA = " & Codigo_Empresa & " AND " & _
                             "X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Sql, StrSql)

                    StrSql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Cofins_Retido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Holds focus while the code has no active row for this company.
                        e.Cancel = True

                    Else

                        lbl_Centro_Custo_Cofins_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Cofins_Retido, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst_Sql = Nothing
                End With
            Else

                lbl_Centro_Custo_Cofins_Retido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Cofins_Retido, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Centro_Custo_Cofins_Retido_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo_Cofins_Retido.Click
        Try
            ' The "_Cofins_Retido" suffix is what separates this request from the PIS one, since
            ' both open frm_PesqCentro_Custos with "frm_Centro_Custos".
            frm_Nome = Me.Name & "_Cofins_Retido"
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_Cofins_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Cofins_Retido.GotFocus

        ' Passes 1 as the last ComFocus argument, matching the PIS management-account box.
        Call ComFocus(Me, txt_Conta_Gerencial_Cofins_Retido, "Código da Conta Gerencial.", 1)

    End Sub
    Private Sub txt_Conta_Gerencial_Cofins_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Cofins_Retido.LostFocus

        Call SemFocus(Me, txt_Conta_Gerencial_Cofins_Retido, 1)

    End Sub
    Private Sub txt_Conta_Gerencial_Cofins_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial_Cofins_Retido.KeyDown
        Try
            If e.KeyCode = CInt(Cd_Campo_Pesq) Then Call btn_Conta_Gerencial_Cofins_Retido_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_Cofins_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial_Cofins_Retido.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Resolves the Cofins management account against the current company's chart, with no
    ''' active-row filter.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Cofins_Retido_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Gerencial_Cofins_Retido.Validating
        Try
            If txt_Conta_Gerencial_Cofins_Retido.Text = Txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Gerencial_Cofins_Retido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                Application.DoEvents()

                Dim Rst_Sql As New ADODB.Recordset
                Dim StrSql As String

                With Rst_Sql
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' For example, 300 yields "... WHERE CD_CONTA_GERENCIAL = 300 AND CD_EMPRESA =
                    ' " followed by Codigo_Empresa.
                    StrSql = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL " & _
                             "WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Cofins_Retido.Text & " AND " & _
                             "CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Sql, StrSql)

                    StrSql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Cofins_Retido, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Keeps focus in the box when the account does not exist for this company.
                        e.Cancel = True

                    Else

                        lbl_Conta_Gerencial_Cofins_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Cofins_Retido, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst_Sql = Nothing
                End With
            Else

                ' Non-numeric input clears the label and the icon instead of blocking.
                lbl_Conta_Gerencial_Cofins_Retido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Cofins_Retido, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Conta_Gerencial_Cofins_Retido_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial_Cofins_Retido.Click
        Try
            ' Shares "_Cofins_Retido" with the Cofins cost-centre button; the search form passed
            ' is what differs.
            frm_Nome = Me.Name & "_Cofins_Retido"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region
    Private Sub txt_Centro_Custo_Iss_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Iss_Retido.GotFocus

        ' Only focus and key-filter handlers exist here for the ISS withheld cost centre.
        Call ComFocus(Me, txt_Centro_Custo_Iss_Retido, "Código do Centro de Custos de Venda.", 0)

    End Sub
    Private Sub txt_Centro_Custo_Iss_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Iss_Retido.LostFocus

        Call SemFocus(Me, txt_Centro_Custo_Iss_Retido, 1)

    End Sub
    Private Sub txt_Centro_Custo_Iss_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo_Iss_Retido.KeyPress

        ' Same integer-code key filter as the other cost-centre boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
End Class
