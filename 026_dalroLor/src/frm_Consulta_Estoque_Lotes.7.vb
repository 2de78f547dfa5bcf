' Drives the lot field and the selection button of the stock-by-lot query form. The lot box shows
' a hint on focus, filters typed characters, and opens the lot search on a key press or button
' click. On validation it looks up the typed code in SEL_LOTES, shows the lot description and
' marks unknown codes with the shared error provider. The selection button chooses between the
' multi-row and single-row selection routines according to how many grid rows are selected.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Consulta_Estoque_Lotes
    Inherits System.Windows.Forms.Form

#Region "Lotes"

    Private Sub txt_Lote_GotFocus(sender As Object, e As EventArgs) Handles txt_Lote.GotFocus
        Call ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub
    Private Sub txt_Lote_LostFocus(sender As Object, e As EventArgs) Handles txt_Lote.LostFocus
        Call SemFocus(Me, txt_Lote, 1)
    End Sub
    Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq reuses the button handler, so the keyboard
            ' and the button open the same search.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Lote_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' Each typed character is swapped for whatever Numeros returns for its character code, so
        ' the allowed input is decided there.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Lote_Validating(sender As Object, e As CancelEventArgs) Handles txt_Lote.Validating
        Try
            ' When the text equals txt_DescCampo, validation stops here and the label and error
            ' marks stay as they were.
            If txt_Lote.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text reaches the query, where it is appended straight into the SQL; any
            ' other text, empty included, clears the label and error without cancelling.
            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()
                Dim Rst As New Recordset
                Dim cmd As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives an accurate RecordCount, which the not-found
                    ' check below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    cmd = "SELECT DS_LOTE FROM DBO.SEL_LOTES WHERE CD_LOTE = " & txt_Lote.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, cmd)
                    cmd = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the lot box until a code that exists is
                        ' entered.
                        e.Cancel = True
                    Else
                        lbl_Lote.Text = .Fields("DS_LOTE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Lote.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Lote_Click(sender As Object, e As EventArgs) Handles btn_Lote.Click
        Try
            ' The form's name is stored in frm_Nome before Centra_Pesquisa is called with
            ' frm_PesqLotes.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLotes, "frm_Lotes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Seleção"

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Try
            ' Two or more selected rows go to Multi_Selecao, while one or none go to Selecionar.
            If dgv_Estoque.SelectedRows.Count > 1 Then
                Multi_Selecao()
            Else
                Selecionar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
