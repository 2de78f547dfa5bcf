' Looks up an entity by the numeric code typed into the acquirer/ordering-party box and, if found,
' shows its name and CPF/CNPJ; otherwise it flags the box and keeps the focus there. The lookup
' uses a client-side ADO recordset over SEL_ENTIDADES on the shared connection CnBanco. The button
' next to the box sets the shared frm_Nome to this form's name plus "_Entidade" and then opens the
' entity search form through Centra_Pesquisa. The declaration-number box shows and clears focus
' cues through ComFocus and SemFocus and passes each keystroke through Numeros. Exceptions in the
' validation and button handlers go to Trata_Erros along with the handler's name.
Partial Public Class frm_Outras_Notas_Itens_Declaracao_Importacao
    Inherits System.Windows.Forms.Form

    Private Sub txt_Adquirente_Encomendante_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Adquirente_Encomendante.Validating
        Try
            ' When the box holds the txt_DescCampo value, validation ends at once with no lookup
            ' and no change to the error icon.
            If txt_Adquirente_Encomendante.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Non-numeric text also passes validation without a lookup, leaving any earlier error
            ' icon as it was.
            If IsNumeric(txt_Adquirente_Encomendante.Text) Then
                With frm_Principal
                    .st_Status.Text = "Aguarde... Pesquisando Entidade."
                    ' DoEvents lets the status bar repaint before the query runs on the UI thread.
                    Application.DoEvents()
                End With
                Dim RsTemp As New ADODB.Recordset
                With RsTemp
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim Sql As String = "SELECT CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ, DS_CIDADE, DS_UF FROM DBO.SEL_ENTIDADES " &
                                        "WHERE (CD_ENTIDADE = " & txt_Adquirente_Encomendante.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTemp, Sql)
                    Sql = ""
                    ' Setting Cancel keeps the focus in the box until an existing code is typed.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Adquirente_Encomendante, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        txt_Adquirente_Encomendante.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Adquirente_Encomendante.Text = .Fields("DS_ENTIDADE").Value
                        ' For example, a name X with CNPJ 123 shows as "X  CNPJ: 123".
                        lbl_Adquirente_Encomendante.Text = lbl_Adquirente_Encomendante.Text & "" & "  CNPJ: " & "" & .Fields("NR_CPFCNPJ").Value
                        ' The empty message clears the icon left by an earlier failed lookup.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Adquirente_Encomendante, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RsTemp = Nothing
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Adquirente_Encomendante_Click(sender As System.Object, e As System.EventArgs) Handles btn_Adquirente_Encomendante.Click
        Try
            ' frm_Nome is assigned before the search form is opened.
            frm_Nome = Me.Name & "_" & "Entidade"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDeclaracao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDeclaracao.GotFocus
        Call ComFocus(Me, txt_NrDeclaracao, "Número da Declaração.", 0)
    End Sub

    Private Sub txt_NrDeclaracao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDeclaracao.LostFocus
        Call SemFocus(Me, txt_NrDeclaracao, 1)
    End Sub

    Private Sub txt_NrDeclaracao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDeclaracao.KeyPress
        ' The key's character code goes through Numeros, and the key is replaced by the character
        ' for the code it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
