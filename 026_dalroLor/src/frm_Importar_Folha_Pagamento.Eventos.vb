' Looks up and checks the payroll-import form's input fields. The history, cost-centre and
' managerial-account textboxes share one pattern: ComFocus/SemFocus on focus changes, each key
' passed through Numeros, the search key Cd_Campo_Pesq opening the same lookup as the field's
' button, and a Validating handler that queries by code to fill the description label or flag the
' field. The debit account's validation also opens the search for typed text, and the competence
' field is rewritten as MM/yyyy. frm_Nome is set before every Centra_Pesquisa call. The status bar
' and ErrorProvider of frm_Principal are shared by all fields. A valid managerial account can fill
' an empty cost centre, so validating the two in different orders gives different results.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Importar_Folha_Pagamento
    Inherits System.Windows.Forms.Form

    ''' <summary>The cost-centre and managerial-account fields take part only when the cost breakdown is asked for (Importar_Folha checks them then).</summary>
    Private Sub X_Gerar_Desdobramentos_CheckedChanged(sender As Object, e As EventArgs) Handles X_Gerar_Desdobramentos.CheckedChanged
        ' Disabling a GroupBox disables all of its child controls but leaves their text, so
        ' unchecking keeps any codes already typed while blocking edits.
        gb_Desdobramentos.Enabled = X_Gerar_Desdobramentos.Checked
    End Sub

    ''' <summary>As the credit account: an expense account (X_TIPO = 0) of the company, or a name that opens the account search.</summary>
    Private Sub txt_Conta_Debito_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Debito.Validating
        Try
            ' When the text equals txt_DescCampo the handler leaves at once: no query, and neither
            ' the label nor the error icon is touched.
            If txt_Conta_Debito.Text = txt_DescCampo Then Exit Sub

            ' IsNumeric also accepts digit strings too long for a Long; CLng then overflows, the
            ' catch reports it through Trata_Erros, and e.Cancel stays False, so focus leaves the
            ' field.
            If IsNumeric(txt_Conta_Debito.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Débito."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()
                ' The ? placeholders bind in order: the typed code, then the company code, so the
                ' account must belong to Codigo_Empresa and have X_TIPO = 0.
                Dim Rst As Recordset = Executar_Consulta("SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE (CD_CONTA = ?) AND (CD_EMPRESA = ?) AND (X_TIPO = 0)", CLng(txt_Conta_Debito.Text), CLng(Codigo_Empresa))
                If Rst.EOF Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling Validating keeps focus in the textbox until a code that exists is
                    ' typed or the text is cleared.
                    e.Cancel = True
                Else
                    ' Concatenating with "" turns a DBNull description into an empty label instead
                    ' of raising an error.
                    lbl_Conta_Debito.Text = Rst.Fields("DS_CONTA").Value & ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            ElseIf txt_Conta_Debito.Text <> "" Then
                frm_Nome = Me.Name & "_Debito"
                Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
                ' If the text is still not numeric when Centra_Pesquisa returns, the typed words
                ' are discarded and the label and error are cleared; numeric text is left as it
                ' is.
                If Not IsNumeric(txt_Conta_Debito.Text) Then
                    txt_Conta_Debito.Text = ""
                    lbl_Conta_Debito.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Empty text is accepted here: the label and error are cleared and focus may
                ' leave.
                lbl_Conta_Debito.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Errors are reported with the handler's name; e.Cancel is not set, so focus is not
            ' held.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Histórico"
    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        Call ComFocus(Me, txt_Historico, "Código do Histórico Contábil.", 1)
    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        Call SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            ' The KeyEventArgs is passed on as plain EventArgs, so pressing the search key does
            ' exactly what clicking btn_Historico does.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Historico_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code, so
        ' what reaches the textbox is decided there.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>Only active history rows (X_ATIVO = 1) are accepted, as on the branch screen's history fields.</summary>
    Private Sub txt_Historico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico.Validating
        Try
            ' Same early exit as the debit account when the text equals txt_DescCampo.
            If txt_Historico.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()
                ' Unlike the account, cost-centre and managerial queries, this one takes a single
                ' parameter and has no company filter, so history codes are looked up across
                ' companies.
                Dim Rst As Recordset = Executar_Consulta("SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE (CD_HISTORICO = ?) AND (X_ATIVO = 1)", CLng(txt_Historico.Text))
                If Rst.EOF Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' An unknown or inactive code keeps focus in the field, with the error icon on
                    ' the left.
                    e.Cancel = True
                Else
                    lbl_Historico.Text = Rst.Fields("DS_HISTORICO").Value & ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                ' Any non-numeric text, typed words included, only clears the label and error;
                ' unlike the debit account, no search is opened.
                lbl_Historico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
        Try
            ' The "_Historicos" suffix goes with the generic search form, which is told which
            ' screen to search through its second argument.
            frm_Nome = Me.Name & "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Centro de Custo"
    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus
        Call ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custo.", 1)
    End Sub

    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus
        Call SemFocus(Me, txt_Centro_Custo, 1)
    End Sub

    Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Centro_Custo_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>As the cost-centre fields of the other screens: synthetic or inactive centres are refused.</summary>
    Private Sub txt_Centro_Custo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            ' Same early exit when the text equals txt_DescCampo.
            If txt_Centro_Custo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Centro_Custo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro Custo."
                Application.DoEvents()
                ' The view is filtered only by code and company, not by X_ATIVO, so inactive
                ' centres come back and are refused below with their own message.
                Dim Rst As Recordset = Executar_Consulta("SELECT X_ATIVO, DS_CENTRO_CUSTO, X_TIPO_CONTA FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE (CD_CENTRO_CUSTO = ?) AND (CD_EMPRESA = ?)", CLng(txt_Centro_Custo.Text), CLng(Codigo_Empresa))
                If Rst.EOF Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                ElseIf Rst.Fields("X_TIPO_CONTA").Value = "S" Then
                    MsgBox("Não é Possível Selecionar Centro do Tipo Sintético!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    lbl_Centro_Custo.Text = ""
                    txt_Centro_Custo.Text = ""
                ElseIf Not Rst.Fields("X_ATIVO").Value Then
                    MsgBox("Centro de Custo se encontra desabilitado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    lbl_Centro_Custo.Text = ""
                    txt_Centro_Custo.Text = ""
                Else
                    ' Only an analytic, active centre of the company fills the label and clears
                    ' the error.
                    lbl_Centro_Custo.Text = Rst.Fields("DS_CENTRO_CUSTO").Value & ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                ' Empty or non-numeric text clears the label and error without a search.
                lbl_Centro_Custo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo.Click
        Try
            ' frm_Nome gets the bare form name here, unlike the "_Debito" and "_Historicos"
            ' lookups; Centra_Pesquisa is called with only two arguments.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Conta Gerencial"
    Private Sub txt_Conta_Gerencial_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_Gerencial_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>As the other screens' managerial accounts: an active analytic account of the company; its cost centre fills an empty centre field.</summary>
    Private Sub txt_Conta_Gerencial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            ' Same early exit when the text equals txt_DescCampo.
            If txt_Conta_Gerencial.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Gerencial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()
                ' X_ATIVO = 1 is part of the query, so an inactive managerial account shows
                ' "Nenhum Registro com este Código" and keeps focus, not a separate message.
                Dim Rst As Recordset = Executar_Consulta("SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, X_TIPO_CONTA FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE (CD_CONTA_GERENCIAL = ?) AND (CD_EMPRESA = ?) AND (X_ATIVO = 1)", CLng(txt_Conta_Gerencial.Text), CLng(Codigo_Empresa))
                If Rst.EOF Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                ElseIf Rst.Fields("X_TIPO_CONTA").Value = "S" Then
                    MsgBox("Não é Possível Selecionar Conta do Tipo Sintética!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    lbl_Conta_Gerencial.Text = ""
                    txt_Conta_Gerencial.Text = ""
                Else
                    lbl_Conta_Gerencial.Text = Rst.Fields("DS_CONTA_GERENCIAL").Value & ""
                    ' The account's cost centre is copied only when the centre field has no
                    ' numeric code: with the field empty and the account's centre 12, the field
                    ' becomes 12; if the user already typed 7, 7 stays.
                    If Not IsNumeric(txt_Centro_Custo.Text) Then
                        ' IsNumeric on a DBNull centre is False, so an account without a centre
                        ' leaves the field untouched. Setting Text does not raise Validating, so
                        ' txt_Centro_Custo_Validating runs on the copied code only if that field
                        ' is later focused and left.
                        If IsNumeric(Rst.Fields("CD_CENTRO_CUSTO").Value) Then txt_Centro_Custo.Text = Rst.Fields("CD_CENTRO_CUSTO").Value
                        If Not IsDBNull(Rst.Fields("DS_CENTRO_CUSTO").Value) Then lbl_Centro_Custo.Text = Rst.Fields("DS_CENTRO_CUSTO").Value
                    End If
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                ' Clearing the managerial account does not clear a cost centre it filled earlier.
                lbl_Conta_Gerencial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub txt_DtCompetencia_GotFocus(sender As Object, e As EventArgs) Handles txt_DtCompetencia.GotFocus
        Call ComFocus(Me, txt_DtCompetencia, "Mês/Ano de Competência.", 0)
    End Sub

    Private Sub txt_DtCompetencia_LostFocus(sender As Object, e As EventArgs) Handles txt_DtCompetencia.LostFocus
        Call SemFocus(Me, txt_DtCompetencia, 1)
    End Sub

    Private Sub txt_DtCompetencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtCompetencia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>Month and year as MM/yyyy (Importar_Folha writes it as typed): 0324 and 032024 both read 03/2024.</summary>
    Private Sub txt_DtCompetencia_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtCompetencia.Validating
        Try
            ' Slashes are removed first, so a value already shown as "03/2024" is read again as
            ' "032024" and keeps its format when the field is revalidated.
            txt_DtCompetencia.Text = txt_DtCompetencia.Text.Replace("/", "")
            If Trim(txt_DtCompetencia.Text) <> "" Then
                ' Only 4 or 6 digits pass: "324" or "03202" get "Formato inválido". On both error
                ' paths the text stays without slashes and e.Cancel is not set.
                If Not IsNumeric(txt_DtCompetencia.Text) OrElse (txt_DtCompetencia.Text.Length <> 4 And txt_DtCompetencia.Text.Length <> 6) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "Formato inválido", ErrorIconAlignment.MiddleLeft)
                ElseIf CInt(txt_DtCompetencia.Text.Substring(0, 2)) < 1 Or CInt(txt_DtCompetencia.Text.Substring(0, 2)) > 12 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "Mês inválido", ErrorIconAlignment.MiddleLeft)
                ElseIf txt_DtCompetencia.Text.Length = 4 Then
                    ' A 4-digit value takes the century 20: "1299" becomes "12/2099".
                    txt_DtCompetencia.Text = txt_DtCompetencia.Text.Substring(0, 2) & "/20" & txt_DtCompetencia.Text.Substring(2, 2)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                Else
                    ' A 6-digit value keeps its own year: "121999" becomes "12/1999".
                    txt_DtCompetencia.Text = txt_DtCompetencia.Text.Substring(0, 2) & "/" & txt_DtCompetencia.Text.Substring(2, 4)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' A blank field is accepted and its error cleared.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Referente_GotFocus(sender As Object, e As EventArgs) Handles txt_Referente.GotFocus
        Call ComFocus(Me, txt_Referente, "Texto de Referência dos Lançamentos.", 0)
    End Sub

    Private Sub txt_Referente_LostFocus(sender As Object, e As EventArgs) Handles txt_Referente.LostFocus
        Call SemFocus(Me, txt_Referente, 1)
    End Sub

    Private Sub txt_Referente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Referente.KeyPress
        ' Each typed character is replaced by Letras' result, with False as its second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

End Class
