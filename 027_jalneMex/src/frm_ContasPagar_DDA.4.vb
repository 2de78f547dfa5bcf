' Handles input for the filter fields of a payables form: a date range, company, branch, checking
' account, wallet and an electronic-settlement wallet. Each code field follows the same cycle.
' Focus handlers call ComFocus and SemFocus, and KeyPress passes every keystroke through
' Funcoes.Numeros. The lookup key or button opens a lookup form after recording a caller name in
' frm_Nome. Validating looks the typed code up through the shared ADO connection CnBanco, puts the
' description in the matching label, and reports problems through ErrorProvider. Any exception in
' a handler goes to Trata_Erros with the message, the method name and the form name.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frm_ContasPagar_DDA
    Inherits System.Windows.Forms.Form

    Private Sub btn_Sair_Click( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles btn_Sair.Click

        Try
            ' Sends a Shift-modified keystroke instead of closing directly, so the exit work is
            ' done by whatever key handling reacts to the key that Busca_Descricao_Tecla names for
            ' Cd_Sair. In SendKeys syntax "+" means Shift and the braces wrap a key name, so a
            ' returned name such as "F10" produces "+{F10}".
            SendKeys.Send("+{" & Funcoes.Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            ' Appends the method name to the message, so the error report shows which handler
            ' failed, and passes the form name as a second argument.
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_DtInicial_GotFocus( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles txt_DtInicial.GotFocus

        ' The final 0 differs from the 1 passed by the code fields further down; the caption is
        ' the text ComFocus receives for this field.
        Call ComFocus(txt_DtInicial, "Data Inicial Serviço", 0)

    End Sub

    Private Sub txt_DtInicial_LostFocus( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles txt_DtInicial.LostFocus

        Call SemFocus(txt_DtInicial, 1)

    End Sub

    Private Sub txt_DtInicial_KeyPress( _
                        ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_DtInicial.KeyPress

        ' The keystroke is replaced by the character whose code Funcoes.Numeros returns. Whatever
        ' that function maps a key to is what reaches the text box, so all filtering of date input
        ' depends on it.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtInicial_Validating( _
                        ByVal sender As System.Object, _
                        ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txt_DtInicial.Validating

        Try

            ' An empty start date only shows the error icon and exits. Because e.Cancel stays
            ' False, focus can still leave the field.
            If Me.txt_DtInicial.Text = "" Then

                Call Provider_Erro(ErrorProvider, txt_DtInicial, "!A Data Inicial deve ser preenchida.")

                Exit Sub

            ElseIf Trim(Me.txt_DtInicial.Text) <> "" Then

                ' Format_Data receives the control and its text. A False result cancels
                ' validation, which keeps focus in the start-date box until the value is accepted.
                If Not Format_Data(Me.txt_DtInicial, Me.txt_DtInicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' Fills an empty or invalid end date with the start date, so a single accepted
                ' start date yields a one-day range without the user typing the end.
                If Not IsDate(txt_DtFinal.Text) Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If

            Else

                ' Reached only when the text is not empty but Trim leaves nothing, i.e. whitespace
                ' only. In that case the end date is cleared rather than copied.
                txt_DtFinal.Text = ""

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_DtFinal_GotFocus( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles txt_DtFinal.GotFocus

        Call ComFocus(txt_DtFinal, "Data Final Serviço", 0)

    End Sub

    Private Sub txt_DtFinal_LostFocus( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles txt_DtFinal.LostFocus

        Call SemFocus(txt_DtFinal, 1)

    End Sub

    Private Sub txt_DtFinal_KeyPress( _
                        ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_DtFinal.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtFinal_Validating( _
                        ByVal sender As System.Object, _
                        ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txt_DtFinal.Validating

        Try

            ' Same rule as the start date: empty text raises the error icon without cancelling. A
            ' failed Format_Data cancels and holds focus.
            If Me.txt_DtFinal.Text = "" Then

                Call Provider_Erro(ErrorProvider, txt_DtFinal, "!A Data Final deve ser preenchida.")

                Exit Sub

            ElseIf Trim(Me.txt_DtFinal.Text) <> "" Then

                If Not Format_Data(Me.txt_DtFinal, Me.txt_DtFinal.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                If Not IsDate(txt_DtFinal.Text) Then
                    txt_DtFinal.Text = txt_DtFinal.Text
                End If

            Else

                txt_DtFinal.Text = ""

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Empresa_GotFocus( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles txt_Empresa.GotFocus

        ' Code fields pass 1 here, unlike the 0 used by both date fields.
        Call ComFocus(txt_Empresa, "Campo Empresa", 1)

    End Sub

    Private Sub txt_Empresa_LostFocus( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles txt_Empresa.LostFocus

        Call SemFocus(txt_Empresa, 1)

    End Sub

    Private Sub txt_Empresa_KeyPress( _
                        ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_Empresa.KeyPress

        ' Same keystroke filter as the date boxes, applied to the company code.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Empresa_KeyDown( _
                        ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txt_Empresa.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same lookup as the button.
            ' KeyEventArgs is passed through as the EventArgs parameter.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call Me.btn_Empresa_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Empresa_Validating( _
                        ByVal sender As System.Object, _
                        ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txt_Empresa.Validating

        Try

            ' Text equal to txt_DescCampo skips validation entirely, so no query runs and the
            ' label and error icon are left as they were.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            ' IsNumeric("") is False, so an empty company code falls to the Else branch and gets
            ' the "must be numeric" message rather than a "must be filled" one.
            If IsNumeric(Me.txt_Empresa.Text) = True Then

                st_Status.Text = "Aguarde. Pesquisando Empresa."
                ' DoEvents lets the status bar repaint with the waiting message before the
                ' blocking query runs.
                Application.DoEvents()

                Dim sSQL As String
                Dim rs As New ADODB.Recordset
                rs.ActiveConnection = CnBanco
                ' A client-side cursor makes ADO fetch the rows locally, which is what gives
                ' RecordCount a real count instead of -1. The zero test below relies on that.
                rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sSQL = "SELECT CODIGO_EMPRESA, " & _
                       "NOME_FANTASIA_EMPRESA " & _
                       "FROM TB_EMPRESAS " & _
                       "WHERE CODIGO_EMPRESA = " & txt_Empresa.Text

                rs.Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                sSQL = ""

                ' No matching company shows the error and cancels, so focus stays in the field. A
                ' match fills the label and clears the icon by passing an empty message.
                If rs.RecordCount = 0 Then

                    Call Provider_Erro(ErrorProvider, txt_Empresa, "!A Empresa deve ser válida.")
                    e.Cancel = True

                Else

                    lbl_Empresa.Text = rs.Fields("NOME_FANTASIA_EMPRESA").Value
                    Call Provider_Erro(ErrorProvider, txt_Empresa, "")

                End If

                rs.Close()
                ' Closing and releasing the recordset happens on both branches. Only an exception
                ' skips it, by jumping to the Catch.
                rs = Nothing


            Else

                ' Non-numeric text clears the description and flags the field but does not cancel,
                ' so focus may still move on.
                lbl_Empresa.Text = ""
                Call Provider_Erro(ErrorProvider, txt_Empresa, "!A Empresa deve ser Numérica.")

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Empresa_Click( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles btn_Empresa.Click

        Try

            ' frm_Nome is set before the lookup form is shown. Anything reading it while the
            ' lookup is open therefore sees this form's name.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "Tabela de Empresas")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Filial_GotFocus( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles txt_Filial.GotFocus

        Call ComFocus(txt_Filial, "Campo Filial", 1)

    End Sub

    Private Sub txt_Filial_LostFocus( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles txt_Filial.LostFocus

        Call SemFocus(txt_Filial, 1)

    End Sub

    Private Sub txt_Filial_KeyPress( _
                        ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_Filial.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyDown( _
                        ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txt_Filial.KeyDown

        Try

            ' Same lookup-key shortcut as the company field, routed to the branch button.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call Me.btn_Filial_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Filial_Validating( _
                        ByVal sender As System.Object, _
                        ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txt_Filial.Validating

        Try

            ' An empty branch code flags the field without cancelling. Text equal to txt_DescCampo
            ' is skipped like the company field.
            If txt_Filial.Text = "" Then

                Call Provider_Erro(ErrorProvider, txt_Filial, "!A Filial deve ser preenchida.")
                Exit Sub

            ElseIf txt_Filial.Text = txt_DescCampo Then

                Exit Sub

            ElseIf IsNumeric(Me.txt_Filial.Text) = True Then

                st_Status.Text = "Aguarde. Pesquisando Filial."
                Application.DoEvents()

                Dim sSQL As String
                Dim rs As New ADODB.Recordset
                rs.ActiveConnection = CnBanco
                rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The branch must belong to the company held in Codigo_Empresa, not to whatever
                ' txt_Empresa shows. The same branch code is therefore accepted or rejected
                ' depending on that variable.
                sSQL = "SELECT CODIGO_FILIAL, " & _
                       "NOME_FANTASIA_FILIAL " & _
                       "FROM TB_FILIAIS " & _
                       "WHERE CODIGO_FILIAL = " & txt_Filial.Text & " " & _
                       "AND CODIGO_EMPRESA = " & Codigo_Empresa

                rs.Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                sSQL = ""

                ' Zero rows, including a branch that exists under another company, cancel
                ' validation and keep focus here.
                If rs.RecordCount = 0 Then

                    Call Provider_Erro(ErrorProvider, txt_Filial, "!A Filial deve ser válida.")
                    e.Cancel = True

                Else

                    lbl_Filial.Text = rs.Fields("NOME_FANTASIA_FILIAL").Value
                    Call Provider_Erro(ErrorProvider, txt_Filial, "")

                End If

                rs.Close()
                rs = Nothing


            Else

                lbl_Filial.Text = ""
                ' Non-numeric text reuses the "must be filled" message and, unlike an unknown
                ' code, does not cancel.
                Call Provider_Erro(ErrorProvider, txt_Filial, "!A Filial deve ser preenchida.")

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Filial_Click( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles btn_Filial.Click

        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "Tabela de Filiais")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Conta_Corrente_Click( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles btn_Conta_Corrente.Click

        Try

            frm_Nome = Me.Name
            ' Opens the checking-account lookup with the same frm_Nome pattern as the other lookup
            ' buttons.
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "Tabela de Contas Corrrentes")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Conta_Corrente_GotFocus( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles txt_Conta_Corrente.GotFocus

        Call ComFocus(txt_Conta_Corrente, "Campo Conta Corrente", 1)

    End Sub

    Private Sub txt_Conta_Corrente_LostFocus( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles txt_Conta_Corrente.LostFocus

        Call SemFocus(txt_Conta_Corrente, 1)

    End Sub

    Private Sub txt_Conta_Corrente_KeyPress( _
                        ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_Conta_Corrente.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Conta_Corrente_KeyDown( _
                        ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txt_Conta_Corrente.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                ' Lookup key on the account field triggers the account button's handler.
                Call Me.btn_Conta_Corrente_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Conta_Corrente_Validating( _
                        ByVal sender As System.Object, _
                        ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txt_Conta_Corrente.Validating

        Try

            ' Empty and txt_DescCampo cases behave as in the branch field: the first flags without
            ' cancelling, the second exits silently.
            If txt_Conta_Corrente.Text = "" Then

                Call Provider_Erro(ErrorProvider, txt_Conta_Corrente, "!A Conta Corrente deve ser preenchida.")
                Exit Sub

            ElseIf txt_Conta_Corrente.Text = txt_DescCampo Then

                Exit Sub

            ElseIf IsNumeric(Me.txt_Conta_Corrente.Text) = True Then

                ' The WHERE clause is built separately and appended after the FROM. Unlike the
                ' company, branch and wallet checks, this lookup sets no status text and calls no
                ' DoEvents before querying.
                Dim sSQL_Cod As String

                sSQL_Cod = "WHERE CODIGO_CONTA_CORRENTE = " & txt_Conta_Corrente.Text

                Dim sSQL As String
                Dim rs As New ADODB.Recordset
                rs.ActiveConnection = CnBanco
                rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sSQL = "SELECT CODIGO_CONTA_CORRENTE, " & _
                       "DESCRICAO_CONTA_CORRENTE " & _
                       "FROM TAB_CONTAS_CORRENTE " & sSQL_Cod

                rs.Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                sSQL = ""

                ' No matching account cancels validation. A match copies DESCRICAO_CONTA_CORRENTE
                ' into the label and clears the error icon.
                If rs.RecordCount = 0 Then

                    Call Provider_Erro(ErrorProvider, txt_Conta_Corrente, "!A Conta Corrente deve ser válida.")
                    e.Cancel = True

                Else

                    lbl_Conta_Corrente.Text = rs.Fields("DESCRICAO_CONTA_CORRENTE").Value
                    Call Provider_Erro(ErrorProvider, txt_Conta_Corrente, "")

                End If

                rs.Close()
                rs = Nothing


            Else

                lbl_Conta_Corrente.Text = ""
                Call Provider_Erro(ErrorProvider, txt_Conta_Corrente, "!A Conta Corrente deve ser preenchida.")

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Carteira_Click( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles btn_Carteira.Click

        Try

            frm_Nome = Me.Name
            ' Opens the generic lookup form frm_PesqPadrao with the wallet title. The caller name
            ' set here is plain Me.Name.
            Call Centra_Pesquisa(frm_PesqPadrao, "Tabela de Carteiras")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Carteira_GotFocus( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles txt_Carteira.GotFocus

        Call ComFocus(txt_Carteira, "Campo Carteira", 1)

    End Sub

    Private Sub txt_Carteira_LostFocus( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                Handles txt_Carteira.LostFocus

        Call SemFocus(txt_Carteira, 1)

    End Sub

    Private Sub txt_Carteira_KeyPress( _
                        ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_Carteira.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Carteira_KeyDown( _
                        ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txt_Carteira.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                ' Lookup key on the wallet field reuses the wallet button's handler.
                Call Me.btn_Carteira_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Carteira_Validating( _
                        ByVal sender As System.Object, _
                        ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txt_Carteira.Validating

        Try

            ' This is the only validating handler here that also clears its description label when
            ' the code is emptied, so a stale wallet name does not remain.
            If txt_Carteira.Text = "" Then

                Call Provider_Erro(ErrorProvider, txt_Carteira, "!A Carteira deve ser preenchida.")
                lbl_Carteira.Text = ""
                Exit Sub

            ElseIf txt_Carteira.Text = txt_DescCampo Then

                Exit Sub

            ElseIf IsNumeric(Me.txt_Carteira.Text) = True Then

                st_Status.Text = "Aguarde. Pesquisando Carteira."
                Application.DoEvents()

                Dim sSQL As String
                Dim rs As New ADODB.Recordset
                rs.ActiveConnection = CnBanco
                rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sSQL = "SELECT CODIGO_CARTEIRA, " & _
                       "DESCRICAO_CARTEIRA " & _
                       "FROM TAB_CARTEIRAS " & _
                       "WHERE CODIGO_CARTEIRA = " & txt_Carteira.Text

                ' Client-side cursor again, so RecordCount below reflects the rows actually
                ' returned for this wallet code.
                rs.Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                sSQL = ""

                ' An unknown wallet cancels validation. A known one shows DESCRICAO_CARTEIRA and
                ' clears the error.
                If rs.RecordCount = 0 Then

                    Call Provider_Erro(ErrorProvider, txt_Carteira, "!A Carteira deve ser válida.")
                    e.Cancel = True

                Else

                    lbl_Carteira.Text = rs.Fields("DESCRICAO_CARTEIRA").Value
                    Call Provider_Erro(ErrorProvider, txt_Carteira, "")

                End If

                rs.Close()
                rs = Nothing


            Else

                ' Non-numeric wallet text clears the label and flags the field, without
                ' cancelling.
                lbl_Carteira.Text = ""
                Call Provider_Erro(ErrorProvider, txt_Carteira, "!A Carteira deve ser preenchida.")

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_CarteiraLiquidacaoEletronica_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                Handles btn_CarteiraLiquidacaoEletronica.Click

        Try

            ' Both wallet buttons open the same frm_PesqPadrao with the same title, so this suffix
            ' is the only thing that tells the two callers apart. With the form named
            ' frm_ContasPagar_DDA, frm_Nome becomes "frm_ContasPagar_DDA_LIQUIDACAO_ELETRONICA".
            frm_Nome = Me.Name & "_LIQUIDACAO_ELETRONICA"
            Call Centra_Pesquisa(frm_PesqPadrao, "Tabela de Carteiras")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Carteira_LiquidacaoEletronica_GotFocus( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                Handles txt_Carteira_LiquidacaoEletronica.GotFocus

        ' Uses the same "Campo Carteira" caption as the regular wallet field, so both wallet boxes
        ' present the same label through ComFocus.
        Call ComFocus(txt_Carteira_LiquidacaoEletronica, "Campo Carteira", 1)

    End Sub


    Private Sub txt_Carteira_LiquidacaoEletronica_LostFocus( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                Handles txt_Carteira_LiquidacaoEletronica.LostFocus

        Call SemFocus(txt_Carteira_LiquidacaoEletronica, 1)

    End Sub

    Private Sub txt_Carteira_LiquidacaoEletronica_KeyPress( _
                    ByVal sender As System.Object, _
                    ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_Carteira_LiquidacaoEletronica.KeyPress

        ' Applies the same Funcoes.Numeros keystroke filter as every other field here to the
        ' electronic-settlement wallet code.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

End Class
