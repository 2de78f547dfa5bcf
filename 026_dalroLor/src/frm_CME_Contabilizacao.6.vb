' Handles the keyboard, focus and validation events of the text boxes on this form where the user
' types codes for the sales accounting tables (COFINS, ICMS, IPI, ISS, PIS, principal, ST and
' retidos). GotFocus and LostFocus hand the box to the shared ComFocus and SemFocus helpers.
' KeyPress passes every typed character through Numeros, and KeyDown on the Cd_Campo_Pesq key runs
' the box's search button handler. Validating looks the typed code up in
' TBL_CONTABIL_TABELA_CONTABIL over the shared CnBanco connection. It writes the description into
' the paired label and sets or clears the ErrorProvider icon on frm_Principal. When no row
' matches, or an exception occurs, validation is cancelled so focus stays on the box.
Imports ADODB
Imports System.ComponentModel
Partial Public Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each typed character is replaced by the one Numeros returns for its character code.
    ''' Convert.ToChar rebuilds the character from that integer, so Numeros must return a value that
    ''' is a valid character code.
    ''' </summary>
    Private Sub txt_Vendas_COFINS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_COFINS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendas_COFINS_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_COFINS.LostFocus
        ' Focus leaving the box goes to the shared SemFocus helper with the argument 1, which
        ' every LostFocus handler in this file passes.
        SemFocus(Me, txt_Vendas_COFINS, 1)
    End Sub
    ''' <summary>
    ''' Resolves the typed code to its description with a single-row query and fills
    ''' lbl_Vendas_COFINS. The outcome depends on the text. Text equal to txt_DescCampo is left
    ''' untouched. Non-numeric text clears the label and passes validation. A numeric code with no
    ''' row cancels validation. A numeric code that matches fills the label and clears the error
    ''' icon.
    ''' </summary>
    Private Sub txt_Vendas_COFINS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_COFINS.Validating
        ' Rec starts as Nothing so the Catch block has a defined value to hand to Fechar_Recordset
        ' even when the failure comes before the recordset is created.
        Dim Rec As Recordset = Nothing
        Try
            ' When the box holds exactly the txt_DescCampo text, the handler returns at once: no
            ' query runs, and the label and error icon keep their current state.
            If txt_Vendas_COFINS.Text = txt_DescCampo Then Exit Sub
            ' Only text that IsNumeric accepts reaches the database. For example, "15" is queried,
            ' while an empty box or "abc" takes the Else branch.
            If IsNumeric(txt_Vendas_COFINS.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas Cofins."
                ' Pumps pending window messages so the status bar text is painted before the query
                ' blocks the UI thread.
                Application.DoEvents()
                Rec = New Recordset
                With Rec
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fetch the rows and report a real RecordCount.
                    ' A server-side forward-only cursor can report -1, which the zero test below
                    ' would treat as a match.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The typed text is appended directly to the query. Code 15 produces "...
                    ' WHERE CD_TABELA_CONTABIL = 15".
                    Dim sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_COFINS.Text
                    ' Abrir_RecordSet receives the running method's name and the form's name along
                    ' with Rec and the query, and Rec is read as open after the call.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, sql)
                    sql = String.Empty
                    ' Zero rows means the code does not exist in the accounting table.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_COFINS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the box, so the user must correct
                        ' the code before moving on.
                        e.Cancel = True
                    Else
                        ' Only the first returned row is read; its DS_TABELA_CONTABIL becomes the
                        ' label text.
                        lbl_Vendas_COFINS.Text = (.Fields("DS_TABELA_CONTABIL").Value)
                        ' LimparTabelaContabilMultipla runs only after a code has matched, and
                        ' before the error icon is cleared.
                        LimparTabelaContabilMultipla()
                        ' An empty message clears any error icon a previous failed lookup left on
                        ' this box.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_COFINS, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Closes the recordset on both the match and no-match paths before the
                    ' reference is dropped.
                    .Close()
                End With
                Rec = Nothing
            Else
                ' Non-numeric or empty text clears the description and the error icon without
                ' cancelling, so an empty box is accepted.
                lbl_Vendas_COFINS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_COFINS, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Validation is cancelled so focus stays in the box until the code can be checked.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' The recordset may be Nothing or still open at this point, depending on where the
            ' exception was raised.
            Fechar_Recordset(Rec)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Sends the hint text for the ICMS code to ComFocus with 0 as the last argument. The ICMS, PIS
    ''' and principal boxes pass 0; the IPI, ISS, ST and retidos boxes pass 1.
    ''' </summary>
    Private Sub txt_Vendas_ICMS_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_ICMS.GotFocus
        Call ComFocus(Me, txt_Vendas_ICMS, "Código da Tabela Contábil Vendas ICMS.", 0)
    End Sub
    Private Sub txt_Vendas_ICMS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_ICMS.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key runs the search button's click handler directly,
            ' passing along this KeyDown's sender and arguments.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendas_ICMS_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendas_ICMS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_ICMS.KeyPress
        ' Applies the same Numeros character filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendas_ICMS_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_ICMS.LostFocus
        ' Hands the ICMS box to SemFocus with the same argument 1 as the other boxes.
        SemFocus(Me, txt_Vendas_ICMS, 1)
    End Sub
    ''' <summary>
    ''' Follows the same lookup flow as the COFINS validator, but writes to lbl_Vendas_ICMS and
    ''' shows its own status text.
    ''' </summary>
    Private Sub txt_Vendas_ICMS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_ICMS.Validating
        Dim Rec As Recordset = Nothing
        Try
            If txt_Vendas_ICMS.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendas_ICMS.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas ICMS."
                ' Lets the status bar text appear before the query runs.
                Application.DoEvents()
                Rec = New Recordset
                With Rec
                    .ActiveConnection = CnBanco
                    ' A client cursor is needed for RecordCount to be reliable in the zero test
                    ' below.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_ICMS.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, sql)
                    sql = String.Empty
                    ' No matching row leaves the box marked with an error and keeps focus there.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_ICMS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendas_ICMS.Text = (.Fields("DS_TABELA_CONTABIL").Value)
                        ' As in the other validators, LimparTabelaContabilMultipla runs only on a
                        ' successful match.
                        LimparTabelaContabilMultipla()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_ICMS, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rec = Nothing
            Else
                ' Non-numeric text clears the ICMS description and passes validation.
                lbl_Vendas_ICMS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_ICMS, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rec)
            ' The exception path also cancels, so focus stays on the box.
            e.Cancel = True
        End Try
    End Sub

    Private Sub txt_Vendas_IPI_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_IPI.GotFocus
        ' IPI passes 1 to ComFocus, unlike the ICMS box.
        Call ComFocus(Me, txt_Vendas_IPI, "Código da Conta Contábil Vendas IPI.", 1)
    End Sub
    Private Sub txt_Vendas_IPI_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_IPI.KeyDown
        Try
            ' The search key opens the IPI search through the button's click handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendas_IPI_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendas_IPI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_IPI.KeyPress
        ' Same character filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendas_IPI_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_IPI.LostFocus
        SemFocus(Me, txt_Vendas_IPI, 1)
    End Sub
    ''' <summary>
    ''' Same lookup flow as the COFINS validator, targeting lbl_Vendas_IPI.
    ''' </summary>
    Private Sub txt_Vendas_IPI_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_IPI.Validating
        Dim Rec As Recordset = Nothing
        Try
            ' The txt_DescCampo text skips validation entirely.
            If txt_Vendas_IPI.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendas_IPI.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas IPI."
                Application.DoEvents()
                Rec = New Recordset
                With Rec
                    .ActiveConnection = CnBanco
                    ' The client cursor keeps RecordCount accurate for the zero test.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_IPI.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, sql)
                    sql = String.Empty
                    ' An unknown IPI code cancels validation and shows the message beside the box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_IPI, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendas_IPI.Text = (.Fields("DS_TABELA_CONTABIL").Value)
                        ' A successful match also runs LimparTabelaContabilMultipla before the
                        ' error is cleared.
                        LimparTabelaContabilMultipla()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_IPI, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rec = Nothing
            Else
                ' Non-numeric input clears the IPI description without blocking focus.
                lbl_Vendas_IPI.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_IPI, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rec)
            ' Any exception keeps focus on the IPI box.
            e.Cancel = True
        End Try
    End Sub

    Private Sub txt_Vendas_ISS_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_ISS.GotFocus
        ' ISS passes 1 to ComFocus with its own hint text.
        Call ComFocus(Me, txt_Vendas_ISS, "Código da Conta Contábil Vendas ISS.", 1)
    End Sub
    Private Sub txt_Vendas_ISS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_ISS.KeyDown
        Try
            ' The search key opens the ISS search through the button's click handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendas_ISS_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendas_ISS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_ISS.KeyPress
        ' Same character filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendas_ISS_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_ISS.LostFocus
        SemFocus(Me, txt_Vendas_ISS, 1)
    End Sub
    ''' <summary>
    ''' Same lookup flow as the COFINS validator, targeting lbl_Vendas_ISS.
    ''' </summary>
    Private Sub txt_Vendas_ISS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_ISS.Validating
        Dim Rec As Recordset = Nothing
        Try
            If txt_Vendas_ISS.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendas_ISS.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas ISS."
                ' Lets the status text paint before the blocking query.
                Application.DoEvents()
                Rec = New Recordset
                With Rec
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_ISS.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, sql)
                    sql = String.Empty
                    ' Zero rows flags the ISS box and keeps focus there.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_ISS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendas_ISS.Text = (.Fields("DS_TABELA_CONTABIL").Value)
                        ' LimparTabelaContabilMultipla runs only after a valid ISS code.
                        LimparTabelaContabilMultipla()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_ISS, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rec = Nothing
            Else
                ' Non-numeric text leaves the ISS label empty and accepts the value.
                lbl_Vendas_ISS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_ISS, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rec)
            ' The exception path cancels validation like the no-match path does.
            e.Cancel = True
        End Try
    End Sub

    Private Sub txt_Vendas_PIS_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_PIS.GotFocus
        ' PIS passes 0 to ComFocus, like the ICMS and principal boxes.
        Call ComFocus(Me, txt_Vendas_PIS, "Código da Tabela Contábil Vendas PIS.", 0)
    End Sub
    Private Sub txt_Vendas_PIS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_PIS.KeyDown
        Try
            ' The search key opens the PIS search through the button's click handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendas_PIS_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendas_PIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_PIS.KeyPress
        ' Same character filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendas_PIS_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_PIS.LostFocus
        SemFocus(Me, txt_Vendas_PIS, 1)
    End Sub
    ''' <summary>
    ''' Same lookup flow as the COFINS validator, targeting lbl_Vendas_PIS.
    ''' </summary>
    Private Sub txt_Vendas_PIS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_PIS.Validating
        Dim Rec As Recordset = Nothing
        Try
            If txt_Vendas_PIS.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendas_PIS.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas PIS."
                Application.DoEvents()
                Rec = New Recordset
                With Rec
                    .ActiveConnection = CnBanco
                    ' The client cursor is what makes the RecordCount test below meaningful.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_PIS.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, sql)
                    sql = String.Empty
                    ' An unknown PIS code cancels validation.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_PIS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendas_PIS.Text = (.Fields("DS_TABELA_CONTABIL").Value)
                        ' A valid match runs LimparTabelaContabilMultipla and then clears the
                        ' error icon.
                        LimparTabelaContabilMultipla()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_PIS, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rec = Nothing
            Else
                ' Non-numeric PIS text clears the label and passes.
                lbl_Vendas_PIS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_PIS, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rec)
            ' An exception keeps focus on the PIS box.
            e.Cancel = True
        End Try
    End Sub

    Private Sub txt_Vendas_Principal_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Principal.GotFocus
        ' The principal sales box passes 0 to ComFocus.
        Call ComFocus(Me, txt_Vendas_Principal, "Código da Tabela Contábil Vendas.", 0)
    End Sub
    Private Sub txt_Vendas_Principal_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_Principal.KeyDown
        Try
            ' The search key opens the principal search through the button's click handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendas_Principal_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendas_Principal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_Principal.KeyPress
        ' Same character filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendas_Principal_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Principal.LostFocus
        SemFocus(Me, txt_Vendas_Principal, 1)
    End Sub
    ''' <summary>
    ''' Same lookup flow as the COFINS validator, targeting lbl_Vendas_Principal, with the status
    ''' text naming the sales table without a tax suffix.
    ''' </summary>
    Private Sub txt_Vendas_Principal_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_Principal.Validating
        Dim Rec As Recordset = Nothing
        Try
            If txt_Vendas_Principal.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendas_Principal.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas."
                Application.DoEvents()
                Rec = New Recordset
                With Rec
                    .ActiveConnection = CnBanco
                    ' A client cursor is needed so RecordCount reports the true row count.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_Principal.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, sql)
                    sql = String.Empty
                    ' No row for the principal code flags the box and keeps focus.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Principal, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendas_Principal.Text = (.Fields("DS_TABELA_CONTABIL").Value)
                        ' LimparTabelaContabilMultipla is also triggered by a valid principal
                        ' code.
                        LimparTabelaContabilMultipla()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Principal, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rec = Nothing
            Else
                ' Non-numeric text clears the principal description and passes.
                lbl_Vendas_Principal.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Principal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rec)
            ' An exception keeps focus on the principal box.
            e.Cancel = True
        End Try
    End Sub

    Private Sub txt_Vendas_ST_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_ST.GotFocus
        ' ST passes 1 to ComFocus.
        Call ComFocus(Me, txt_Vendas_ST, "Código da Tabela Contábil Vendas ST.", 1)
    End Sub
    Private Sub txt_Vendas_ST_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_ST.KeyDown
        Try
            ' The search key opens the ST search through the button's click handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendas_ST_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendas_ST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_ST.KeyPress
        ' Same character filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendas_ST_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_ST.LostFocus
        SemFocus(Me, txt_Vendas_ST, 1)
    End Sub
    ''' <summary>
    ''' Same lookup flow as the COFINS validator, targeting lbl_Vendas_ST.
    ''' </summary>
    Private Sub txt_Vendas_ST_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_ST.Validating
        Dim Rec As Recordset = Nothing
        Try
            If txt_Vendas_ST.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendas_ST.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas ST."
                Application.DoEvents()
                Rec = New Recordset
                With Rec
                    .ActiveConnection = CnBanco
                    ' The client cursor keeps the zero-row test accurate.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_ST.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, sql)
                    sql = String.Empty
                    ' An unknown ST code cancels validation.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_ST, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendas_ST.Text = (.Fields("DS_TABELA_CONTABIL").Value)
                        ' A valid ST code also runs LimparTabelaContabilMultipla.
                        LimparTabelaContabilMultipla()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_ST, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rec = Nothing
            Else
                ' Non-numeric ST text clears the label and passes.
                lbl_Vendas_ST.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_ST, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rec)
            ' An exception keeps focus on the ST box.
            e.Cancel = True
        End Try
    End Sub

    Private Sub txt_Vendas_Retidos_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retidos.GotFocus
        ' Retidos passes 1 to ComFocus with its own hint text.
        Call ComFocus(Me, txt_Vendas_Retidos, "Código da Conta Contábil Vendas Retidos.", 1)
    End Sub
    Private Sub txt_Vendas_Retidos_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_Retidos.KeyDown
        Try
            ' The search key opens the retidos search through the button's click handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendas_Retidos_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendas_Retidos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_Retidos.KeyPress
        ' Same character filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendas_Retidos_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retidos.LostFocus
        ' Hands the retidos box to SemFocus with the same argument 1 as every other box.
        SemFocus(Me, txt_Vendas_Retidos, 1)
    End Sub

End Class
