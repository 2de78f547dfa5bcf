' Handles the focus, keystroke and validation events of the purchase accounting-code text boxes on
' frm_CME_Contabilizacao, one box per heading (COFINS, Funrural, ICMS, IPI, PIS, principal,
' retained and retained COFINS). Each box follows the same cycle: gaining focus passes a hint text
' to ComFocus, every typed character is replaced by what Numeros returns, a configured search key
' forwards to the matching button's Click handler, and losing focus calls SemFocus. On validation,
' a numeric code is looked up in TBL_CONTABIL_TABELA_CONTABIL over the shared CnBanco connection.
' A hit copies the description into the paired label and calls LimparTabelaContabilMultipla; a
' miss flags the box through the main form's ErrorProvider and cancels validation.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when focus leaves the box with validation enabled. Text equal to
    ''' Variaveis.txt_DescCampo skips all checks. Non-numeric text, an empty box included since
    ''' IsNumeric rejects it, blanks the label without cancelling. Numeric text is looked up, and
    ''' the result decides whether focus may leave.
    ''' </summary>
    Private Sub txt_Compras_COFINS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_COFINS.Validating
        ' Declared outside the Try so the Catch block can pass whatever recordset exists to
        ' Fechar_Recordset, or Nothing if the failure came before one was created.
        Dim Rst As ADODB.Recordset = Nothing
        Try
            If txt_Compras_COFINS.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Compras_COFINS.Text) Then
                    ' The status text is set and DoEvents pumps pending messages so the status bar
                    ' repaints before the blocking query runs.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras COFINS."
                    Application.DoEvents()

                    Rst = New ADODB.Recordset
                    Dim Sql As String

                    With Rst
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount hold the real row count once
                        ' opened. With ADO's default server-side forward-only cursor it can be -1,
                        ' and the zero test below would never see a miss.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The box text is appended as typed, so entering 15 gives ... WHERE
                        ' CD_TABELA_CONTABIL = 15.
                        Sql = "SELECT DS_TABELA_CONTABIL" & _
                              " FROM DBO.TBL_CONTABIL_TABELA_CONTABIL" & _
                              " WHERE CD_TABELA_CONTABIL = " & txt_Compras_COFINS.Text

                        ' The recordset is opened inside Abrir_RecordSet, not through Rst.Open
                        ' here; it also receives this handler's name and the form name.
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty

                        ' No row for the code: the message is attached to the box and e.Cancel
                        ' keeps focus there until a code that exists, or non-numeric text, is
                        ' entered.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_COFINS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' Reads the current record, which right after opening is the first
                            ' row. Any further rows with the same code are not looked at.
                            lbl_Compras_COFINS.Text = .Fields("DS_TABELA_CONTABIL").Value
                            ' LimparTabelaContabilMultipla is reached only after a successful
                            ' lookup, never on a miss or on non-numeric text.
                            Call LimparTabelaContabilMultipla()
                            ' An empty message removes an error icon left by an earlier failed
                            ' lookup on this box.
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_COFINS, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        ' Rst is cleared right after closing, so on the success path nothing is
                        ' left for the Catch block's Fechar_Recordset to close.
                        .Close()
                        Rst = Nothing
                    End With
                Else
                    ' Non-numeric text is not treated as an error: the description is blanked, any
                    ' icon is removed and validation passes.
                    lbl_Compras_COFINS.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_COFINS, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' Any failure from the connection, query or field read lands here. Validation is
            ' cancelled so focus stays in the box until the code can be checked.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rst)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Hands ComFocus the form, this box, the hint text for the field and the value 1; every box in
    ''' this file follows the same pattern.
    ''' </summary>
    Private Sub txt_Compras_Funrural_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_Funrural.GotFocus
        Call ComFocus(Me, txt_Compras_Funrural, "Código da Conta Contábil Compras Funrural.", 1)
    End Sub
    ''' <summary>
    ''' The search key is whatever code Variaveis.Cd_Campo_Pesq holds. Pressing it runs
    ''' btn_Compras_Funrural_Click directly, with the KeyEventArgs passed as its EventArgs.
    ''' </summary>
    Private Sub txt_Compras_Funrural_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_Funrural.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Compras_Funrural_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The typed character's code goes through Numeros, and the returned code replaces the
    ''' keystroke. For example, typing 7 gives code 55, and the box receives the character for
    ''' Numeros(55).
    ''' </summary>
    Private Sub txt_Compras_Funrural_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_Funrural.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Counterpart of the GotFocus handler; SemFocus gets the same form, box and 1.
    ''' </summary>
    Private Sub txt_Compras_Funrural_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_Funrural.LostFocus
        Call SemFocus(Me, txt_Compras_Funrural, 1)
    End Sub
    ''' <summary>
    ''' Same lookup as the COFINS box, writing to lbl_Compras_Funrural. A missing code cancels
    ''' validation; non-numeric text clears the label and lets focus go.
    ''' </summary>
    Private Sub txt_Compras_Funrural_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_Funrural.Validating
        Dim Rst As ADODB.Recordset = Nothing
        Try
            If txt_Compras_Funrural.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Compras_Funrural.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras Funrural."
                    Application.DoEvents()

                    Rst = New ADODB.Recordset
                    Dim Sql As String

                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Sql = "SELECT DS_TABELA_CONTABIL" & _
                              " FROM DBO.TBL_CONTABIL_TABELA_CONTABIL" & _
                              " WHERE CD_TABELA_CONTABIL = " & txt_Compras_Funrural.Text

                        ' GetCurrentMethod().Name evaluates at run time to this handler's name, so
                        ' each copy of the lookup reports its own name to Abrir_RecordSet and
                        ' Trata_Erros.
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty

                        ' The zero test depends on the client-side cursor chosen above.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Funrural, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' The description is shown only when the code exists; the box keeps
                            ' the typed code.
                            lbl_Compras_Funrural.Text = .Fields("DS_TABELA_CONTABIL").Value
                            Call LimparTabelaContabilMultipla()
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Funrural, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                        Rst = Nothing
                    End With
                Else
                    ' Blanking the label here means a previously found description does not linger
                    ' beside a non-numeric entry.
                    lbl_Compras_Funrural.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Funrural, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' The recordset is closed before e.Cancel is set, so a failed query still keeps focus
            ' in the box.
            Fechar_Recordset(Rst)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Focus hint for the ICMS code box; the text passed here is what ComFocus receives.
    ''' </summary>
    Private Sub txt_Compras_ICMS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_ICMS.GotFocus
        Call ComFocus(Me, txt_Compras_ICMS, "Código da Conta Contábil Compras ICMS.", 1)
    End Sub
    ''' <summary>
    ''' Forwards the configured search key to btn_Compras_ICMS_Click. Any exception from that
    ''' handler is caught and reported here, not raised to the form.
    ''' </summary>
    Private Sub txt_Compras_ICMS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_ICMS.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Compras_ICMS_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Numeros decides each character the ICMS box receives, as with the other boxes.
    ''' </summary>
    Private Sub txt_Compras_ICMS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_ICMS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Restores the box on focus loss through SemFocus with the same arguments as the other boxes.
    ''' </summary>
    Private Sub txt_Compras_ICMS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_ICMS.LostFocus
        Call SemFocus(Me, txt_Compras_ICMS, 1)
    End Sub
    ''' <summary>
    ''' ICMS lookup against the same table as the other boxes; only the box, label and status text
    ''' differ.
    ''' </summary>
    Private Sub txt_Compras_ICMS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_ICMS.Validating
        Dim Rst As ADODB.Recordset = Nothing
        Try
            If txt_Compras_ICMS.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Compras_ICMS.Text) Then
                    ' Status text names the heading being searched. It is not reset inside this
                    ' handler.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras ICMS."
                    Application.DoEvents()

                    Rst = New ADODB.Recordset
                    Dim Sql As String

                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Sql = "SELECT DS_TABELA_CONTABIL" & _
                              " FROM DBO.TBL_CONTABIL_TABELA_CONTABIL" & _
                              " WHERE CD_TABELA_CONTABIL = " & txt_Compras_ICMS.Text

                        ' Abrir_RecordSet receives 0 in the same position in every lookup in this
                        ' file.
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty

                        ' An unknown ICMS code leaves the message on the box and blocks leaving
                        ' it.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_ICMS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Compras_ICMS.Text = .Fields("DS_TABELA_CONTABIL").Value
                            Call LimparTabelaContabilMultipla()
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_ICMS, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                        Rst = Nothing
                    End With
                Else
                    ' Non-numeric ICMS text clears both the label and the error icon.
                    lbl_Compras_ICMS.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_ICMS, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' Trata_Erros gets the exception message followed by a line with this handler's name,
            ' plus the form name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rst)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Hint text for the IPI code box, shown through ComFocus.
    ''' </summary>
    Private Sub txt_Compras_IPI_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_IPI.GotFocus
        Call ComFocus(Me, txt_Compras_IPI, "Código da Conta Contábil Compras IPI.", 1)
    End Sub
    ''' <summary>
    ''' The search key opens the same path as clicking btn_Compras_IPI.
    ''' </summary>
    Private Sub txt_Compras_IPI_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_IPI.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Compras_IPI_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every keystroke in the IPI box is rewritten through Numeros before it reaches the text.
    ''' </summary>
    Private Sub txt_Compras_IPI_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_IPI.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Compras_IPI_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_IPI.LostFocus
        Call SemFocus(Me, txt_Compras_IPI, 1)
    End Sub
    ''' <summary>
    ''' IPI lookup. Success fills lbl_Compras_IPI and clears the icon; a miss cancels validation.
    ''' </summary>
    Private Sub txt_Compras_IPI_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_IPI.Validating
        Dim Rst As ADODB.Recordset = Nothing
        Try
            If txt_Compras_IPI.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Compras_IPI.Text) Then
                    ' DoEvents lets the new status show before the database call blocks the UI
                    ' thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras IPI."
                    Application.DoEvents()

                    Rst = New ADODB.Recordset
                    Dim Sql As String

                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Sql = "SELECT DS_TABELA_CONTABIL" & _
                              " FROM DBO.TBL_CONTABIL_TABELA_CONTABIL" & _
                              " WHERE CD_TABELA_CONTABIL = " & txt_Compras_IPI.Text

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty

                        ' RecordCount of 0 means no row has this IPI code.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_IPI, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' The label shows the stored description for the accepted code.
                            lbl_Compras_IPI.Text = .Fields("DS_TABELA_CONTABIL").Value
                            Call LimparTabelaContabilMultipla()
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_IPI, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                        Rst = Nothing
                    End With
                Else
                    ' Text that IsNumeric rejects skips the database entirely.
                    lbl_Compras_IPI.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_IPI, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' The recordset is released and validation cancelled after the error is reported.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rst)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Hint text for the PIS code box.
    ''' </summary>
    Private Sub txt_Compras_PIS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_PIS.GotFocus
        Call ComFocus(Me, txt_Compras_PIS, "Código da Conta Contábil Compras PIS.", 1)
    End Sub
    ''' <summary>
    ''' A search-key press in the PIS box is routed to btn_Compras_PIS_Click.
    ''' </summary>
    Private Sub txt_Compras_PIS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_PIS.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Compras_PIS_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' PIS box keystrokes pass through Numeros like the rest.
    ''' </summary>
    Private Sub txt_Compras_PIS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_PIS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Compras_PIS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_PIS.LostFocus
        Call SemFocus(Me, txt_Compras_PIS, 1)
    End Sub
    ''' <summary>
    ''' PIS lookup following the same steps as the other Validating handlers.
    ''' </summary>
    Private Sub txt_Compras_PIS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_PIS.Validating
        Dim Rst As ADODB.Recordset = Nothing
        Try
            If txt_Compras_PIS.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Compras_PIS.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras PIS."
                    Application.DoEvents()

                    Rst = New ADODB.Recordset
                    Dim Sql As String

                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' With 42 typed, the query becomes ... WHERE CD_TABELA_CONTABIL = 42.
                        Sql = "SELECT DS_TABELA_CONTABIL" & _
                              " FROM DBO.TBL_CONTABIL_TABELA_CONTABIL" & _
                              " WHERE CD_TABELA_CONTABIL = " & txt_Compras_PIS.Text

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty

                        ' A missing PIS code keeps focus in the box.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_PIS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Compras_PIS.Text = .Fields("DS_TABELA_CONTABIL").Value
                            Call LimparTabelaContabilMultipla()
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_PIS, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                        Rst = Nothing
                    End With
                Else
                    ' Non-numeric PIS text passes validation with an empty description.
                    lbl_Compras_PIS.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_PIS, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' Any failure in the PIS lookup lands here and blocks leaving the box.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rst)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' The principal purchases box uses a hint text with no tax heading.
    ''' </summary>
    Private Sub txt_Compras_Principal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_Principal.GotFocus
        Call ComFocus(Me, txt_Compras_Principal, "Código da Conta Contábil Compras.", 1)
    End Sub
    ''' <summary>
    ''' The search key opens the btn_Compras_Principal_Click lookup.
    ''' </summary>
    Private Sub txt_Compras_Principal_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_Principal.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Compras_Principal_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Keystrokes are filtered through Numeros.
    ''' </summary>
    Private Sub txt_Compras_Principal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_Principal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Compras_Principal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_Principal.LostFocus
        Call SemFocus(Me, txt_Compras_Principal, 1)
    End Sub
    ''' <summary>
    ''' Principal purchases lookup; the result goes to lbl_Compras_Principal.
    ''' </summary>
    Private Sub txt_Compras_Principal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_Principal.Validating
        Dim Rst As ADODB.Recordset = Nothing
        Try
            If txt_Compras_Principal.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Compras_Principal.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras."
                    Application.DoEvents()

                    Rst = New ADODB.Recordset
                    Dim Sql As String

                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Same table and column as every other lookup here; only the code taken
                        ' from this box changes.
                        Sql = "SELECT DS_TABELA_CONTABIL" & _
                              " FROM DBO.TBL_CONTABIL_TABELA_CONTABIL" & _
                              " WHERE CD_TABELA_CONTABIL = " & txt_Compras_Principal.Text

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty

                        ' An unknown code shows the message on txt_Compras_Principal and cancels
                        ' leaving it.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Principal, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' A found code fills the label and then calls
                            ' LimparTabelaContabilMultipla, in that order.
                            lbl_Compras_Principal.Text = .Fields("DS_TABELA_CONTABIL").Value
                            Call LimparTabelaContabilMultipla()
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Principal, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                        Rst = Nothing
                    End With
                Else
                    ' Clears the description when the text is not numeric.
                    lbl_Compras_Principal.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Principal, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' Reports and cancels on any exception from the lookup.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rst)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Hint text for the retained purchases box.
    ''' </summary>
    Private Sub txt_Compras_Retidos_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_Retidos.GotFocus
        Call ComFocus(Me, txt_Compras_Retidos, "Código da Conta Contábil Compras Retidos.", 1)
    End Sub
    ''' <summary>
    ''' The configured search key forwards to btn_Compras_Retidos_Click.
    ''' </summary>
    Private Sub txt_Compras_Retidos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_Retidos.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Compras_Retidos_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Numeros rewrites each typed character in the retained box.
    ''' </summary>
    Private Sub txt_Compras_Retidos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_Retidos.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Compras_Retidos_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_Retidos.LostFocus
        Call SemFocus(Me, txt_Compras_Retidos, 1)
    End Sub
    ''' <summary>
    ''' Retained purchases lookup, filling lbl_Compras_Retidos on success.
    ''' </summary>
    Private Sub txt_Compras_Retidos_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Compras_Retidos.Validating
        Dim Rst As ADODB.Recordset = Nothing
        Try
            If txt_Compras_Retidos.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Compras_Retidos.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil Compras Retidos."
                    Application.DoEvents()

                    Rst = New ADODB.Recordset
                    Dim Sql As String

                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The code is taken straight from txt_Compras_Retidos.Text.
                        Sql = "SELECT DS_TABELA_CONTABIL" & _
                              " FROM DBO.TBL_CONTABIL_TABELA_CONTABIL" & _
                              " WHERE CD_TABELA_CONTABIL = " & txt_Compras_Retidos.Text

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty

                        ' No matching row: the error is shown and focus is held.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' Description of the found code goes to the retained label.
                            lbl_Compras_Retidos.Text = .Fields("DS_TABELA_CONTABIL").Value
                            Call LimparTabelaContabilMultipla()
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                        Rst = Nothing
                    End With
                Else
                    ' Non-numeric retained text clears the label and passes.
                    lbl_Compras_Retidos.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Compras_Retidos, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' Failure path: report, release the recordset and cancel validation.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Fechar_Recordset(Rst)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Hint text for the retained COFINS box, passed to ComFocus with the value 1.
    ''' </summary>
    Private Sub txt_Compras_Retidos_COFINS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_Retidos_COFINS.GotFocus
        Call ComFocus(Me, txt_Compras_Retidos_COFINS, "Código da Conta Contábil Compras Retidos COFINS.", 1)
    End Sub
    ''' <summary>
    ''' The search key runs btn_Compras_Retidos_COFINS_Click. Exceptions are reported through
    ''' Trata_Erros, not raised.
    ''' </summary>
    Private Sub txt_Compras_Retidos_COFINS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Compras_Retidos_COFINS.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Compras_Retidos_COFINS_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Typed characters are rewritten through Numeros, as in every other box here.
    ''' </summary>
    Private Sub txt_Compras_Retidos_COFINS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Compras_Retidos_COFINS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' SemFocus is called with the same form, box and 1 as on focus entry.
    ''' </summary>
    Private Sub txt_Compras_Retidos_COFINS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Compras_Retidos_COFINS.LostFocus
        Call SemFocus(Me, txt_Compras_Retidos_COFINS, 1)
    End Sub
End Class
