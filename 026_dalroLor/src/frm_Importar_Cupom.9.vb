' Checks a printer code typed into txt_Impressora against TBL_PDV_IMPRESSORAS and shows its
' description in lbl_Impressora, or opens a printer search form. A numeric code is looked up
' through a client-side recordset. With no match, the field is flagged and focus cannot leave it.
' With a match, the flag is cleared. In both cases the final document number check then runs
' again. Non-numeric input blanks the code and the label.
Partial Public Class frm_Importar_Cupom
    Inherits System.Windows.Forms.Form

    Private Sub txt_Impressora_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Impressora.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo leaves validation at once, with nothing
            ' changed.
            If txt_Impressora.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Impressora.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Impressora PDV."

                ' Lets the status text repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim RsImpressora As New ADODB.Recordset
                With RsImpressora
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim strSQL As String = String.Empty
                strSQL = "SELECT DS_IMPRESSORA FROM DBO.TBL_PDV_IMPRESSORAS WHERE CD_IMPRESSORA = " & txt_Impressora.Text

                Call Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsImpressora, strSQL)
                strSQL = String.Empty

                Try
                    ' RecordCount is used on a client-side cursor; a count of zero means the code
                    ' has no printer.
                    If RsImpressora.RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        lbl_Impressora.Text = ""
                        ' Cancelling keeps focus in the field until a valid code is entered.
                        e.Cancel = True
                    Else
                        lbl_Impressora.Text = RsImpressora.Fields("DS_IMPRESSORA").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    ' The Finally closes an open recordset even if reading DS_IMPRESSORA throws.
                    If RsImpressora.State <> ADODB.ObjectStateEnum.adStateClosed Then RsImpressora.Close()
                End Try

                RsImpressora = Nothing
                ' A fresh CancelEventArgs is passed, so a cancel set by that check does not affect
                ' this field.
                txt_NrDocumento_Final_Validating(Me, New System.ComponentModel.CancelEventArgs)
            Else

                lbl_Impressora.Text = ""
                ' Any non-numeric entry is wiped and the error icon cleared, not reported.
                txt_Impressora.Text = ""

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If


        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Impressora_Click(sender As Object, e As System.EventArgs) Handles btn_Impressora.Click
        Try

            ' Records this form's name in the shared variable before opening the printer search.
            Variaveis.frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqPDV_Impressoras, "frm_PDV_Impressoras", False, False)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                                          Me.Name, Nothing)
        End Try
    End Sub


End Class
