Partial Public Class frm_Financeiro_DDA_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the remittance in the layout of the DDA account (the typed account, else the wallet's
    ''' DDA account, as ObterNumeroBancoDda chooses the bank): 240 columns through GerarDda, the
    ''' other layout through GerarDdaLayout400.
    ''' </summary>
    Private Sub btn_Gerar_Arquivo_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Arquivo.Click
        Try
            If dgv_Titulos.RowCount <= 0 Then Exit Sub

            ValidarCampoCarteiraEContaCorrente()
            If Not IsNumeric(txtContaCorrente.Text) AndAlso Not IsNumeric(txt_Carteira.Text) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Layout As String = If(IsNumeric(txtContaCorrente.Text), ObterLayoutDdaPorContaCorrente(), ObterLayoutDdaPorCarteira())
            If Layout = "240" Then
                GerarDda(sender)
            Else
                GerarDdaLayout400()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
