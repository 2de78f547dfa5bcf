' Handles the input controls of the batch order printing form: an order-number range, a load code
' box, a city code box, search buttons and three print buttons. The load and city boxes look their
' code up in the database when they validate. A match puts a description in the label beside the
' box; no match marks the box through the shared error provider and cancels validation. The range
' boxes keep the final number in step with the initial one. Search buttons store this form's name
' in the shared frm_Nome before calling Centra_Pesquisa, and pressing key Cd_Campo_Pesq in a code
' box runs the same button handler.
Partial Public Class frm_Pedidos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    Private Sub btn_Status_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Status.Click

        Try

            ' frm_Nome is set before Centra_Pesquisa runs, so it already holds this form's name
            ' during that call.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqStatus_Global, "frm_Status_Global", False, False)

        Catch ex As Exception
            ' Every handler here reports errors the same way: the exception text, a line break,
            ' then the name of the handler that failed, taken from reflection so the text stays
            ' right if code is moved between handlers.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Inicial, "Número Pedido Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress

        ' The typed character is replaced by the character whose code NumerosP returns for it, so
        ' NumerosP decides which keystrokes reach the box.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub

    Private Sub txt_NrDocumento_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating

        Try

            ' The final number is overwritten on every validation of the initial box, not only
            ' when it is empty. Typing 150 here and tabbing away sets the final box to 150, even
            ' if it held 200.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text

            ' Both boxes are cleared of error icons because the copy above has just changed the
            ' final box too.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Final, "Número Pedido Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress

        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

    Private Sub txt_NrDocumento_Final_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Final.Validating

        Try

            ' Trim treats a box holding only spaces as empty. So "   " is refilled from the
            ' initial number, while "0" is kept as typed.
            If Trim(txt_NrDocumento_Final.Text) = "" Then txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Pedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Pedido.Click

        ' The three print buttons differ only in the model number passed to Relatorio: 1, 2 or 3.
        Call Relatorio(1)

    End Sub

    Private Sub btn_Imprimir_Pedido_Modelo_Dois_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir_Pedido_Modelo_Dois.Click

        Call Relatorio(2)

    End Sub

    Private Sub btn_Imprimir_Pedido_Modelo_Tres_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir_Pedido_Modelo_Tres.Click

        Call Relatorio(3)

    End Sub

    Private Sub txt_Carga_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carga.GotFocus
        Call ComFocus(Me, txt_Carga, "Código da Carga.", 0)
    End Sub

    Private Sub txt_Carga_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carga.LostFocus
        Call SemFocus(Me, txt_Carga, 1)
    End Sub

    Private Sub txt_Carga_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carga.KeyDown

        Try

            ' The key event args are passed on as the click's EventArgs, which btn_Carga_Click
            ' does not read.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Carga_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Carga_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carga.KeyPress

        ' The load and city boxes use Numeros rather than the NumerosP used by the order-number
        ' boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Carga_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carga.Validating

        Dim Sql As String

        Try

            ' When the box holds the same text as txt_DescCampo, the handler leaves at once. No
            ' lookup is done, and the label and error icon stay as they were.
            If txt_Carga.Text = txt_DescCampo Then Exit Sub

            ' Only text that IsNumeric accepts is put into the query. Anything else, including an
            ' empty box, takes the Else branch and passes validation.
            If IsNumeric(txt_Carga.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Rota."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim Exite As New ADODB.Recordset
                With Exite

                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fetch the rows to the client, so RecordCount
                    ' below gives a real count rather than -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_ROTA FROM DBO.SEL_CARGAS WHERE CD_CARGA = " & txt_Carga.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Exite, Sql)

                    Sql = String.Empty

                    ' If no row is found, the icon shows the message and setting e.Cancel keeps
                    ' focus in the box until a valid code is entered or the text no longer looks
                    ' numeric.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carga, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first row's DS_ROTA is shown if the view returns more than one
                        ' row for the code. The error icon is then cleared.
                        lbl_Carga.Text = .Fields("DS_ROTA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carga, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The recordset is closed in both branches. If Abrir_RecordSet or a field read
                    ' throws, control goes to the Catch and skips this Close.
                    .Close()

                End With

                Exite = Nothing

            Else
                lbl_Carga.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carga, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Carga_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carga.Click

        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCargas, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Cidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Cidade.GotFocus
        ' The last ComFocus argument is 1 here, while the order-number and load boxes pass 0.
        Call ComFocus(Me, txt_Cidade, "Código da Cidade.", 1)
    End Sub

    Private Sub txt_Cidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cidade.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Cidade_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Cidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Cidade_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Cidade.LostFocus
        Call SemFocus(Me, txt_Cidade, 1)
    End Sub

    Private Sub txt_Cidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating

        Dim Sql As String

        Try

            ' This uses the same txt_DescCampo exit as the load box, before any lookup or status
            ' message.
            If txt_Cidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Cidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                Application.DoEvents()

                Dim rst_Cidade As New ADODB.Recordset
                With rst_Cidade

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF, X_ESTRANGEIRA FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Cidade.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Cidade, Sql)

                    Sql = String.Empty

                    ' A code with no city row shows the icon and cancels, exactly as the load
                    ' lookup does.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label joins the city and state with a slash. A row with DS_CIDADE
                        ' "Santos" and DS_UF "SP" shows "Santos/SP".
                        lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                rst_Cidade = Nothing

            Else
                ' As in the load field, this branch clears both the label and the error icon.
                lbl_Cidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cidade.Click

        Try

            ' The order is the same as the other search buttons: store this form's name, then open
            ' frm_PesqCidade through Centra_Pesquisa with the "frm_Cidade" argument.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
