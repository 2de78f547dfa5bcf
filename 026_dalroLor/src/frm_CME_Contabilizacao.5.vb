' Wires up the text boxes that take accounting-table codes for retained purchase taxes (COFINS,
' CSLL, INSS, IRRF, ISS, PIS), purchases ST and sales COFINS. Each box follows one cycle: GotFocus
' and LostFocus hand it to ComFocus and SemFocus, KeyPress passes each keystroke through Numeros,
' and KeyDown runs the matching lookup button handler when the key equals Cd_Campo_Pesq.
' Validating looks the typed code up in DBO.TBL_CONTABIL_TABELA_CONTABIL over the shared CnBanco
' connection. A found code fills the paired label and calls LimparTabelaContabilMultipla, while a
' missing code or any exception cancels validation so focus stays in the box.
Imports System.ComponentModel

Partial Public Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    ' Mode passed to ComFocus/SemFocus: lookup hint / white back colour.
    Private Const Esquerdo As Byte = 1

    ''' <summary>
    ''' Runs when the COFINS box is about to lose focus, with three outcomes. Text equal to
    ''' txt_DescCampo leaves everything as it was. Non-numeric or empty text clears the label and
    ''' the error icon and lets focus move. A numeric code is looked up, and focus may leave only if
    ''' the code matches at least one row.
    ''' </summary>
    Private Sub txt_Compras_Retidos_COFINS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_Retidos_COFINS.Validating

        ' Declared outside the Try so the Catch can pass it to Fechar_Recordset. It is still
        ' Nothing if the failure happens before the recordset is created.
        Dim rs As ADODB.Recordset = Nothing
        Try

            ' When the text equals txt_DescCampo the handler returns at once: no query runs,
            ' e.Cancel stays False, and the label and error icon keep whatever they showed before.
            If txt_Compras_Retidos_COFINS.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' IsNumeric is False for an empty box, so clearing the code takes the Else branch and
            ' passes validation. Pasted text does not go through the KeyPress filter, so this test
            ' is the only check the text gets before it is placed in the query.
            If IsNumeric(txt_Compras_Retidos_COFINS.Text) = True Then

                ' This handler sets the status text but never resets it. DoEvents lets the status
                ' bar repaint before the query blocks the UI thread, and it also processes any
                ' other pending messages while validation is under way.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras Retidos."
                Application.DoEvents()

                rs = New ADODB.Recordset
                Dim ST_SQL As String

                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives an accurate RecordCount once the recordset is
                    ' open. With a server-side forward-only cursor ADO reports -1, which would
                    ' never match the zero test below and would send an unknown code to the Else
                    ' branch.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code is appended to the WHERE clause as typed. Example: text 15 produces
                    ' WHERE CD_TABELA_CONTABIL = 15, and that row's DS_TABELA_CONTABIL becomes the
                    ' label text.
                    ST_SQL = "SELECT DS_TABELA_CONTABIL " &
                    "FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " &
                    "WHERE CD_TABELA_CONTABIL = " & txt_Compras_Retidos_COFINS.Text

                    ' Receives the handler name from reflection and the form name along with the
                    ' recordset and SQL. ActiveConnection and CursorLocation must already be set
                    ' on the recordset, because they are assigned above and not here.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ST_SQL)
                    ST_SQL = String.Empty
                    ' Zero rows means the code is unknown. The error icon shows the message, and
                    ' e.Cancel = True keeps focus in the box until the user types a valid code or
                    ' empties the box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_COFINS, "Nenhum Registro com este Código.",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the current, first row is read, so if several rows share the code
                        ' the rest are ignored.
                        lbl_Compras_Retidos_COFINS.Text = .Fields("DS_TABELA_CONTABIL").Value
                        ' Called after every successful lookup, after the label is filled and
                        ' before the icon is cleared. Each accepted change to this account
                        ' therefore also runs LimparTabelaContabilMultipla.
                        LimparTabelaContabilMultipla()
                        ' An empty message removes any icon left over from an earlier failed
                        ' lookup on this box.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_COFINS, "",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    ' This only drops the local reference. CnBanco is not closed, so later lookups
                    ' reuse the same connection.
                    rs = Nothing
                End With
            Else
                ' Non-numeric input does not cancel validation, so the user may leave the box
                ' holding text that matches no code. Only the description is blanked.
                lbl_Compras_Retidos_COFINS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_COFINS, "",
                    Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            ' Any failure, such as a connection or query error, ends up here. Validation is
            ' cancelled so focus stays in the box until the code can be checked.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' rs may be Nothing, freshly created or already open, depending on where the failure
            ' happened. Whichever state it reached, it is handed to Fechar_Recordset.
            Fechar_Recordset(rs)
            e.Cancel = True

        End Try

    End Sub

    ''' <summary>
    ''' The hint text differs for each box. The mode constant is the same in every ComFocus and
    ''' SemFocus call in this class.
    ''' </summary>
    Private Sub txt_Compras_Retidos_CSLL_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Compras_Retidos_CSLL.GotFocus
        ComFocus(Me, txt_Compras_Retidos_CSLL, "Código da Conta Contábil Compras Retidos CSLL.", Esquerdo)
    End Sub

    ''' <summary>
    ''' When the pressed key matches Cd_Campo_Pesq, the lookup button handler runs directly. It
    ''' receives the text box as sender and the KeyEventArgs as its argument, not the button and a
    ''' click event.
    ''' </summary>
    Private Sub txt_Compras_Retidos_CSLL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_Retidos_CSLL.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Compras_Retidos_CSLL_Click(sender, e)
            End If
        Catch ex As Exception
            ' Exceptions raised inside the button handler surface here and are reported, rather
            ' than escaping the key event.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Compras_Retidos_CSLL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_Retidos_CSLL.KeyPress
        ' Converts the typed character to its code, passes it through Numeros and writes the
        ' returned code back. The character that reaches the box is therefore whatever Numeros
        ' returns, which need not be the one typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Compras_Retidos_CSLL_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Compras_Retidos_CSLL.LostFocus
        ' Pairs with the ComFocus call in the GotFocus handler, and both calls pass the same mode.
        SemFocus(Me, txt_Compras_Retidos_CSLL, Esquerdo)
    End Sub

    ''' <summary>
    ''' Same flow as the COFINS handler, using the CSLL box and label. The status message is the
    ''' same Compras Retidos text.
    ''' </summary>
    Private Sub txt_Compras_Retidos_CSLL_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_Retidos_CSLL.Validating

        Dim rs As ADODB.Recordset = Nothing
        Try

            If txt_Compras_Retidos_CSLL.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Example: "abc" blanks the label, shows no icon and lets focus move, while "42" with
            ' no matching row shows the icon and keeps focus.
            If IsNumeric(txt_Compras_Retidos_CSLL.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras Retidos."
                Application.DoEvents()

                rs = New ADODB.Recordset
                Dim ST_SQL As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ST_SQL = "SELECT DS_TABELA_CONTABIL " &
                    "FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " &
                    "WHERE CD_TABELA_CONTABIL = " & txt_Compras_Retidos_CSLL.Text

                    ' The SQL is rebuilt from the text on each validation, so leaving the box
                    ' again with an unchanged code repeats the query.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ST_SQL)
                    ST_SQL = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_CSLL, "Nenhum Registro com este Código.",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Compras_Retidos_CSLL.Text = .Fields("DS_TABELA_CONTABIL").Value
                        ' Runs only when a row was found; a missing code or a failure skips it.
                        LimparTabelaContabilMultipla()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_CSLL, "",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_Compras_Retidos_CSLL.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_CSLL, "",
                    Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' Trata_Erros has already reported the failure by the time the recordset is released
            ' here.
            Fechar_Recordset(rs)
            e.Cancel = True

        End Try

    End Sub

    Private Sub txt_Compras_Retidos_INSS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Compras_Retidos_INSS.GotFocus
        ComFocus(Me, txt_Compras_Retidos_INSS, "Código da Conta Contábil Compras Retidos INSS.", Esquerdo)
    End Sub

    Private Sub txt_Compras_Retidos_INSS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_Retidos_INSS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Compras_Retidos_INSS_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Compras_Retidos_INSS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_Retidos_INSS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Compras_Retidos_INSS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Compras_Retidos_INSS.LostFocus
        SemFocus(Me, txt_Compras_Retidos_INSS, Esquerdo)
    End Sub

    ''' <summary>
    ''' Same flow as the COFINS handler, using the INSS box and label.
    ''' </summary>
    Private Sub txt_Compras_Retidos_INSS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_Retidos_INSS.Validating

        Dim rs As ADODB.Recordset = Nothing
        Try

            If txt_Compras_Retidos_INSS.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Compras_Retidos_INSS.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras Retidos."
                Application.DoEvents()

                rs = New ADODB.Recordset
                Dim ST_SQL As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ST_SQL = "SELECT DS_TABELA_CONTABIL " &
                    "FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " &
                    "WHERE CD_TABELA_CONTABIL = " & txt_Compras_Retidos_INSS.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ST_SQL)
                    ST_SQL = String.Empty
                    ' The icon is attached to the INSS box itself, so each box keeps its own error
                    ' icon on the shared ErrorProvider.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_INSS, "Nenhum Registro com este Código.",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label is replaced only here, on a hit. A miss leaves the previous
                        ' description in place beside the icon.
                        lbl_Compras_Retidos_INSS.Text = .Fields("DS_TABELA_CONTABIL").Value
                        LimparTabelaContabilMultipla()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_INSS, "",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_Compras_Retidos_INSS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_INSS, "",
                    Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(rs)
            ' Cancelling after an exception keeps the user in the INSS box even when the code
            ' itself may be valid.
            e.Cancel = True

        End Try

    End Sub

    Private Sub txt_Compras_Retidos_IRRF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Compras_Retidos_IRRF.GotFocus
        ComFocus(Me, txt_Compras_Retidos_IRRF, "Código da Conta Contábil Compras Retidos IRRF.", Esquerdo)
    End Sub

    Private Sub txt_Compras_Retidos_IRRF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_Retidos_IRRF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Compras_Retidos_IRRF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Compras_Retidos_IRRF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_Retidos_IRRF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Compras_Retidos_IRRF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Compras_Retidos_IRRF.LostFocus
        SemFocus(Me, txt_Compras_Retidos_IRRF, Esquerdo)
    End Sub

    ''' <summary>
    ''' Same flow as the COFINS handler, using the IRRF box and label.
    ''' </summary>
    Private Sub txt_Compras_Retidos_IRRF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_Retidos_IRRF.Validating

        Dim rs As ADODB.Recordset = Nothing
        Try

            ' A box showing txt_DescCampo skips the lookup entirely, so neither the label nor
            ' LimparTabelaContabilMultipla is touched.
            If txt_Compras_Retidos_IRRF.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Compras_Retidos_IRRF.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras Retidos."
                Application.DoEvents()

                rs = New ADODB.Recordset
                Dim ST_SQL As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ST_SQL = "SELECT DS_TABELA_CONTABIL " &
                    "FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " &
                    "WHERE CD_TABELA_CONTABIL = " & txt_Compras_Retidos_IRRF.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ST_SQL)
                    ST_SQL = String.Empty
                    ' RecordCount can be trusted here only because of the client-side cursor set
                    ' above.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_IRRF, "Nenhum Registro com este Código.",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Compras_Retidos_IRRF.Text = .Fields("DS_TABELA_CONTABIL").Value
                        LimparTabelaContabilMultipla()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_IRRF, "",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_Compras_Retidos_IRRF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_IRRF, "",
                    Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(rs)
            e.Cancel = True

        End Try

    End Sub

    Private Sub txt_Compras_Retidos_ISS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Compras_Retidos_ISS.GotFocus
        ComFocus(Me, txt_Compras_Retidos_ISS, "Código da Conta Contábil Compras Retidos ISS.", Esquerdo)
    End Sub

    Private Sub txt_Compras_Retidos_ISS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_Retidos_ISS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Compras_Retidos_ISS_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Compras_Retidos_ISS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_Retidos_ISS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Compras_Retidos_ISS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Compras_Retidos_ISS.LostFocus
        SemFocus(Me, txt_Compras_Retidos_ISS, Esquerdo)
    End Sub

    ''' <summary>
    ''' Same flow as the COFINS handler, using the ISS box and label.
    ''' </summary>
    Private Sub txt_Compras_Retidos_ISS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_Retidos_ISS.Validating

        Dim rs As ADODB.Recordset = Nothing
        Try

            If txt_Compras_Retidos_ISS.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Text that IsNumeric accepts but that is not a valid key makes the query fail, which
            ' sends control to the Catch and cancels validation.
            If IsNumeric(txt_Compras_Retidos_ISS.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras Retidos."
                Application.DoEvents()

                rs = New ADODB.Recordset
                Dim ST_SQL As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ST_SQL = "SELECT DS_TABELA_CONTABIL " &
                    "FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " &
                    "WHERE CD_TABELA_CONTABIL = " & txt_Compras_Retidos_ISS.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ST_SQL)
                    ST_SQL = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_ISS, "Nenhum Registro com este Código.",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Assigning the field value to the label goes through Visual Basic's
                        ' implicit conversion, and any conversion failure lands in the Catch.
                        lbl_Compras_Retidos_ISS.Text = .Fields("DS_TABELA_CONTABIL").Value
                        LimparTabelaContabilMultipla()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_ISS, "",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_Compras_Retidos_ISS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_ISS, "",
                    Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(rs)
            e.Cancel = True

        End Try

    End Sub

    Private Sub txt_Compras_Retidos_PIS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Compras_Retidos_PIS.GotFocus
        ComFocus(Me, txt_Compras_Retidos_PIS, "Código da Conta Contábil Compras Retidos PIS.", Esquerdo)
    End Sub

    Private Sub txt_Compras_Retidos_PIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_Retidos_PIS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Compras_Retidos_PIS_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Compras_Retidos_PIS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_Retidos_PIS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Compras_Retidos_PIS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Compras_Retidos_PIS.LostFocus
        SemFocus(Me, txt_Compras_Retidos_PIS, Esquerdo)
    End Sub

    ''' <summary>
    ''' Same flow as the COFINS handler, using the PIS box and label.
    ''' </summary>
    Private Sub txt_Compras_Retidos_PIS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_Retidos_PIS.Validating

        Dim rs As ADODB.Recordset = Nothing
        Try

            If txt_Compras_Retidos_PIS.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Compras_Retidos_PIS.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras Retidos."
                Application.DoEvents()

                rs = New ADODB.Recordset
                Dim ST_SQL As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ST_SQL = "SELECT DS_TABELA_CONTABIL " &
                    "FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " &
                    "WHERE CD_TABELA_CONTABIL = " & txt_Compras_Retidos_PIS.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ST_SQL)
                    ST_SQL = String.Empty
                    ' Example: code 7 with one matching row gives RecordCount = 1 and takes the
                    ' Else branch, while a code with no row gives 0, shows the icon and cancels.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_PIS, "Nenhum Registro com este Código.",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Compras_Retidos_PIS.Text = .Fields("DS_TABELA_CONTABIL").Value
                        LimparTabelaContabilMultipla()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_PIS, "",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_Compras_Retidos_PIS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos_PIS, "",
                    Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            ' The reported text is the exception message, a new line, then the handler name taken
            ' by reflection.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(rs)
            e.Cancel = True

        End Try

    End Sub

    Private Sub txt_Compras_ST_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Compras_ST.GotFocus
        ComFocus(Me, txt_Compras_ST, "Código da Conta Contábil Compras ST.", Esquerdo)
    End Sub

    Private Sub txt_Compras_ST_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_ST.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Compras_ST_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Compras_ST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_ST.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Compras_ST_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Compras_ST.LostFocus
        SemFocus(Me, txt_Compras_ST, Esquerdo)
    End Sub

    ''' <summary>
    ''' Same flow as the retained-tax handlers, but for the purchases ST box, and it shows its own
    ''' ST status message.
    ''' </summary>
    Private Sub txt_Compras_ST_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_ST.Validating

        Dim rs As ADODB.Recordset = Nothing
        Try

            If txt_Compras_ST.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Compras_ST.Text) = True Then

                ' The only status text in this class that differs from the Compras Retidos one.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras ST."
                Application.DoEvents()

                rs = New ADODB.Recordset
                Dim ST_SQL As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ST_SQL = "SELECT DS_TABELA_CONTABIL " &
                    "FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " &
                    "WHERE CD_TABELA_CONTABIL = " & txt_Compras_ST.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ST_SQL)
                    ST_SQL = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_ST, "Nenhum Registro com este Código.",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Fills lbl_Compras_ST. Each handler writes only its own paired label.
                        lbl_Compras_ST.Text = .Fields("DS_TABELA_CONTABIL").Value
                        LimparTabelaContabilMultipla()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_ST, "",
                        Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_Compras_ST.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_ST, "",
                    Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(rs)
            e.Cancel = True

        End Try

    End Sub

    ''' <summary>
    ''' Hint for the sales COFINS box, with the same mode as the purchase boxes.
    ''' </summary>
    Private Sub txt_Vendas_COFINS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendas_COFINS.GotFocus
        ComFocus(Me, txt_Vendas_COFINS, "Código da Conta Contábil Vendas Cofins.", Esquerdo)
    End Sub

    ''' <summary>
    ''' Same key routing as the purchase boxes. The KeyEventArgs is passed on as the argument to the
    ''' sales COFINS button handler.
    ''' </summary>
    Private Sub txt_Vendas_COFINS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendas_COFINS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendas_COFINS_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
