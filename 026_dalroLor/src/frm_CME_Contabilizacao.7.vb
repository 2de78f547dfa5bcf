' Looks up accounting-table codes typed into the retained-sales boxes and switches the form into
' edit mode. Six boxes (COFINS, CSLL, INSS, IRRF, ISS, PIS) each run the same handler cycle:
' GotFocus passes a hint to ComFocus, KeyPress filters every keystroke through Numeros, KeyDown
' runs the matching search button when the key equals Cd_Campo_Pesq, LostFocus calls SemFocus, and
' Validating queries DBO.TBL_CONTABIL_TABELA_CONTABIL over the shared CnBanco connection to fill
' the box's label. txt_Vendas_Retidos takes part only through its Validating handler here. Each
' lookup reports through frm_Principal's status bar and ErrorProvider, and an accepted code is
' always followed by a call to LimparTabelaContabilMultipla.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when focus leaves txt_Vendas_Retidos. The box is accepted when its text is not numeric
    ''' or when its code exists in the table. Validation is cancelled when the code is missing or
    ''' the lookup throws.
    ''' </summary>
    Private Sub txt_Vendas_Retidos_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_Retidos.Validating
        ' Declared outside the Try so the catch block can still reach the recordset when the
        ' failure happens partway through the lookup.
        Dim Rst As Recordset = Nothing
        Try

            ' When the text equals txt_DescCampo, the handler returns before any query runs. The
            ' label and the error icon are left exactly as they were, and focus moves on.
            If txt_Vendas_Retidos.Text = txt_DescCampo Then
                Return
            End If

            ' Only numeric text is queried. Empty text fails IsNumeric, so a blank box takes the
            ' Else branch, which clears the label and the error, and validation passes.
            If IsNumeric(txt_Vendas_Retidos.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas Retidos."
                ' DoEvents lets the status bar paint the wait message before the query blocks the
                ' UI thread.
                Application.DoEvents()

                Rst = New Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows once
                    ' the recordset is open. With a server-side cursor, ADO can return -1, and the
                    ' zero test below would not treat that as empty.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed code is appended as a bare number. For example, the text 12 gives
                    ' WHERE CD_TABELA_CONTABIL = 12.
                    Dim Sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_Retidos.Text

                    ' The query runs on the connection and cursor settings made above. The current
                    ' handler's name and the form name are passed along with the recordset.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = String.Empty

                    ' Zero rows means the code is unknown. The error icon appears beside the box,
                    ' and e.Cancel keeps focus there until a valid code or non-numeric text is
                    ' entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retidos, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first row's description is read. A NULL description arrives as
                        ' DBNull, which does not convert to the label's String, so the catch block
                        ' runs and validation is cancelled.
                        lbl_Vendas_Retidos.Text = .Fields("DS_TABELA_CONTABIL").Value

                        ' Runs only on a successful lookup, never on a miss or on non-numeric
                        ' text.
                        LimparTabelaContabilMultipla()

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retidos, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Reached on both the found and the not-found paths. The catch block handles
                    ' recordsets whose lookup threw before this line.
                    .Close()
                End With
                Rst = Nothing
            Else
                ' Clearing the label here means no account name stays on screen beside a code that
                ' has been erased or replaced by non-numeric text.
                lbl_Vendas_Retidos.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retidos, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Any exception, including a failed query, is reported here. Validation is cancelled so
            ' focus stays in the box until the code can be checked.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' If the exception was thrown before the recordset was created, Rst is still Nothing
            ' at this point.
            Fechar_Recordset(Rst)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Each box passes its own hint text, and only the tax name differs between the six GotFocus
    ''' handlers. The trailing 1 matches the value passed to SemFocus on LostFocus.
    ''' </summary>
    Private Sub txt_Vendas_Retido_COFINS_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retido_COFINS.GotFocus
        ComFocus(Me, txt_Vendas_Retido_COFINS, "Código da Conta Contábil Vendas Retidos COFINS.", 1)
    End Sub

    Private Sub txt_Vendas_Retido_COFINS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_Retido_COFINS.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq runs the same search as clicking
            ' btn_Vendas_Retido_COFINS. The KeyEventArgs is passed through as the click's
            ' EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendas_Retido_COFINS_Click(sender, e)
            End If
        Catch ex As Exception
            ' Errors thrown inside the search button's handler are also reported here, because
            ' that handler runs inside this Try.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendas_Retido_COFINS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_Retido_COFINS.KeyPress
        ' The typed character's code goes to Numeros; for example, '7' is sent as 55. The value
        ' Numeros returns becomes the character the box receives, so Numeros decides what each
        ' keystroke turns into.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendas_Retido_COFINS_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retido_COFINS.LostFocus
        SemFocus(Me, txt_Vendas_Retido_COFINS, 1)
    End Sub
    ''' <summary>
    ''' Same lookup as for txt_Vendas_Retidos, but the description goes to lbl_Vendas_Retido_COFINS.
    ''' </summary>
    Private Sub txt_Vendas_Retido_COFINS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_Retido_COFINS.Validating
        Dim Rst As Recordset = Nothing
        Try

            If txt_Vendas_Retido_COFINS.Text = txt_DescCampo Then
                Return
            End If

            If IsNumeric(txt_Vendas_Retido_COFINS.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas Retidos."
                Application.DoEvents()

                Rst = New Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' For example, the text 345 produces WHERE CD_TABELA_CONTABIL = 345. If that
                    ' row exists, its DS_TABELA_CONTABIL is shown in the COFINS label.
                    Dim Sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_Retido_COFINS.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = String.Empty

                    ' On a miss, the label keeps whatever it showed before. Only the error icon
                    ' and the cancelled validation mark the code as bad.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_COFINS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendas_Retido_COFINS.Text = .Fields("DS_TABELA_CONTABIL").Value

                        LimparTabelaContabilMultipla()

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_COFINS, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Vendas_Retido_COFINS.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_COFINS, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rst)
            ' Cancelling after an exception keeps the user in the COFINS box, the same outcome as
            ' an unknown code.
            e.Cancel = True
        End Try
    End Sub

    Private Sub txt_Vendas_Retido_CSLL_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retido_CSLL.GotFocus
        ComFocus(Me, txt_Vendas_Retido_CSLL, "Código da Conta Contábil Vendas Retidos CSLL.", 1)
    End Sub

    Private Sub txt_Vendas_Retido_CSLL_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_Retido_CSLL.KeyDown
        Try
            ' Because the test is on e.KeyCode, a key that produces no character can still start
            ' the search. KeyPress only sees character keys.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendas_Retido_CSLL_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendas_Retido_CSLL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_Retido_CSLL.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendas_Retido_CSLL_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retido_CSLL.LostFocus
        SemFocus(Me, txt_Vendas_Retido_CSLL, 1)
    End Sub
    ''' <summary>
    ''' WinForms raises Validating only when focus moves to a control whose CausesValidation is
    ''' True, so the lookup does not run on every focus change.
    ''' </summary>
    Private Sub txt_Vendas_Retido_CSLL_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_Retido_CSLL.Validating
        Dim Rst As Recordset = Nothing
        Try

            If txt_Vendas_Retido_CSLL.Text = txt_DescCampo Then
                Return
            End If

            If IsNumeric(txt_Vendas_Retido_CSLL.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas Retidos."
                Application.DoEvents()

                Rst = New Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim Sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_Retido_CSLL.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_CSLL, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Overwrites any description the CSLL label still showed for an earlier
                        ' code.
                        lbl_Vendas_Retido_CSLL.Text = .Fields("DS_TABELA_CONTABIL").Value

                        ' Validating fires again each time focus leaves, even if the code has not
                        ' changed. So this clear runs once per accepted validation, including
                        ' repeats of the same code.
                        LimparTabelaContabilMultipla()

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_CSLL, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Vendas_Retido_CSLL.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_CSLL, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rst)
            ' Cancelling here works the same way as for an unknown code: focus stays in
            ' txt_Vendas_Retido_CSLL until validation succeeds.
            e.Cancel = True
        End Try
    End Sub

    Private Sub txt_Vendas_Retido_INSS_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retido_INSS.GotFocus
        ComFocus(Me, txt_Vendas_Retido_INSS, "Código da Conta Contábil Vendas Retidos INSS.", 1)
    End Sub

    Private Sub txt_Vendas_Retido_INSS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_Retido_INSS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendas_Retido_INSS_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendas_Retido_INSS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_Retido_INSS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendas_Retido_INSS_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retido_INSS.LostFocus
        SemFocus(Me, txt_Vendas_Retido_INSS, 1)
    End Sub
    ''' <summary>
    ''' Uses the same table and query as every other box, so all the retained-tax boxes draw their
    ''' codes from one code list.
    ''' </summary>
    Private Sub txt_Vendas_Retido_INSS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_Retido_INSS.Validating
        Dim Rst As Recordset = Nothing
        Try

            If txt_Vendas_Retido_INSS.Text = txt_DescCampo Then
                Return
            End If

            If IsNumeric(txt_Vendas_Retido_INSS.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas Retidos."
                Application.DoEvents()

                Rst = New Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim Sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_Retido_INSS.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = String.Empty

                    ' A RecordCount of 0 is the only not-found test. Any positive count counts as
                    ' a hit, and the first row's description is shown.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_INSS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendas_Retido_INSS.Text = .Fields("DS_TABELA_CONTABIL").Value

                        LimparTabelaContabilMultipla()

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_INSS, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Vendas_Retido_INSS.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_INSS, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' The .Close() inside the Try was skipped, so the recordset is handed to
            ' Fechar_Recordset before validation is cancelled.
            Fechar_Recordset(Rst)
            e.Cancel = True
        End Try
    End Sub
    Private Sub txt_Vendas_Retido_IRRF_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retido_IRRF.GotFocus
        ComFocus(Me, txt_Vendas_Retido_IRRF, "Código da Conta Contábil Vendas Retidos IRRF.", 1)
    End Sub

    Private Sub txt_Vendas_Retido_IRRF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_Retido_IRRF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search button for INSS is reached only through this key test or a click.
                ' Typing digits goes through KeyPress instead.
                btn_Vendas_Retido_IRRF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendas_Retido_IRRF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_Retido_IRRF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendas_Retido_IRRF_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retido_IRRF.LostFocus
        SemFocus(Me, txt_Vendas_Retido_IRRF, 1)
    End Sub
    ''' <summary>
    ''' Steps run in this order: the txt_DescCampo guard, the numeric test, the status message, the
    ''' query, the label and error update, then Close. An early Return at the guard skips everything
    ''' after it, including the status message.
    ''' </summary>
    Private Sub txt_Vendas_Retido_IRRF_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_Retido_IRRF.Validating
        Dim Rst As Recordset = Nothing
        Try

            If txt_Vendas_Retido_IRRF.Text = txt_DescCampo Then
                Return
            End If

            If IsNumeric(txt_Vendas_Retido_IRRF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas Retidos."
                Application.DoEvents()

                Rst = New Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim Sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_Retido_IRRF.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    ' Clearing Sql after the open does not affect the recordset, because the text
                    ' has already been passed to Abrir_RecordSet as a value.
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_IRRF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendas_Retido_IRRF.Text = .Fields("DS_TABELA_CONTABIL").Value

                        LimparTabelaContabilMultipla()

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_IRRF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                ' Releases this handler's reference once Close has run on the normal path.
                Rst = Nothing
            Else
                lbl_Vendas_Retido_IRRF.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_IRRF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rst)
            e.Cancel = True
        End Try
    End Sub

    Private Sub txt_Vendas_Retido_ISS_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retido_ISS.GotFocus
        ComFocus(Me, txt_Vendas_Retido_ISS, "Código da Conta Contábil Vendas Retidos ISS.", 1)
    End Sub

    Private Sub txt_Vendas_Retido_ISS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_Retido_ISS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendas_Retido_ISS_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendas_Retido_ISS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_Retido_ISS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendas_Retido_ISS_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retido_ISS.LostFocus
        SemFocus(Me, txt_Vendas_Retido_ISS, 1)
    End Sub
    ''' <summary>
    ''' A code such as 0 is still queried. Whether it is accepted depends only on whether a row with
    ''' CD_TABELA_CONTABIL = 0 exists.
    ''' </summary>
    Private Sub txt_Vendas_Retido_ISS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_Retido_ISS.Validating
        Dim Rst As Recordset = Nothing
        Try

            If txt_Vendas_Retido_ISS.Text = txt_DescCampo Then
                Return
            End If

            If IsNumeric(txt_Vendas_Retido_ISS.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas Retidos."
                Application.DoEvents()

                Rst = New Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim Sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_Retido_ISS.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = String.Empty

                    ' On an unknown ISS code, the label is not cleared, so it can still show the
                    ' description of the last valid code while the error icon is displayed.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_ISS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendas_Retido_ISS.Text = .Fields("DS_TABELA_CONTABIL").Value

                        LimparTabelaContabilMultipla()

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_ISS, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                ' Non-numeric text here includes an empty box, so erasing the ISS code always
                ' clears its description and any error.
                lbl_Vendas_Retido_ISS.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_ISS, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rst)
            e.Cancel = True
        End Try
    End Sub

    Private Sub txt_Vendas_Retido_PIS_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retido_PIS.GotFocus
        ComFocus(Me, txt_Vendas_Retido_PIS, "Código da Conta Contábil Vendas Retidos PIS.", 1)
    End Sub

    Private Sub txt_Vendas_Retido_PIS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendas_Retido_PIS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendas_Retido_PIS_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendas_Retido_PIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendas_Retido_PIS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendas_Retido_PIS_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendas_Retido_PIS.LostFocus
        SemFocus(Me, txt_Vendas_Retido_PIS, 1)
    End Sub
    ''' <summary>
    ''' All seven Validating handlers share the same query and accept/reject rules. Changing either
    ''' one means editing each handler alike.
    ''' </summary>
    Private Sub txt_Vendas_Retido_PIS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendas_Retido_PIS.Validating
        Dim Rst As Recordset = Nothing
        Try

            If txt_Vendas_Retido_PIS.Text = txt_DescCampo Then
                Return
            End If

            If IsNumeric(txt_Vendas_Retido_PIS.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Vendas Retidos."
                Application.DoEvents()

                Rst = New Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim Sql As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_Vendas_Retido_PIS.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_PIS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Reached only when at least one row matched the PIS code.
                        lbl_Vendas_Retido_PIS.Text = .Fields("DS_TABELA_CONTABIL").Value

                        LimparTabelaContabilMultipla()

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_PIS, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                ' Leaving the box blank or non-numeric lets focus move on without any database
                ' access.
                lbl_Vendas_Retido_PIS.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendas_Retido_PIS, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rst)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode. It does nothing unless btn_Editar is enabled; otherwise it calls
    ''' Controla_Botoes(3), moves focus to txt_Filial when that box can take it, and sets the status
    ''' bar to Pronto.
    ''' </summary>
    Private Sub Alterar()
        Try
            ' The enabled state of btn_Editar is the gate, so edit mode starts only in the states
            ' where that button is available.
            If Not btn_Editar.Enabled Then
                Exit Sub
            End If
            ' Controla_Botoes runs before the focus test, so txt_Filial.Enabled is read after the
            ' button state has changed.
            Controla_Botoes(3)

            ' Focus is attempted only on an enabled box, because a disabled control cannot take
            ' focus.
            If txt_Filial.Enabled Then
                txt_Filial.Focus()
            End If

            ' The status bar is reset to Pronto only on success. On an error, the status text is
            ' left as it was and Trata_Erros reports the failure.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
