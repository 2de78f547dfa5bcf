' Sets one status on every pre-sale whose code appears in a semicolon-separated list, issuing one
' UPDATE per code over the shared connection.
Imports ADODB
Imports Mivorio.Empresarial.Negocios.DadosFiscais
Imports Mivorio.Empresarial.Negocios.Cadastros

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub Atualizar_Status_Pre_Venda(ByVal codigos As String, ByVal status As Integer)
        Try

            If IsDBNull(codigos) Then Return
            ' Null or blank input returns before the status bar changes.
            If Trim(codigos) = "" Then Return

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Pré-Venda."
            Application.DoEvents()

            Dim _Codigos As String()
            _Codigos = Split(codigos, ";")

            For i As Long = 0 To _Codigos.Length - 1

                ' Non-numeric pieces are skipped, for example "3;;7" updates only 3 and 7.
                If IsNumeric(_Codigos(i)) Then

                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_PRE_VENDA SET CD_STATUS = " & status & " WHERE CD_PRE_VENDA = " & _Codigos(i))

                End If

            Next

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
