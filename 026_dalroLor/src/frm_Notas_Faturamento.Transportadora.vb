
' Checks before saving whether the chosen carrier may transport the invoice's controlled
' materials. The check is delegated to the sales invoice service with the billing-invoice origin.
' It returns False only when the service reports a controlled material without a licence, and only
' after warning the user.
Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Function ValidarTransportadora(codigoLancamento As String, codigoTransportadora As String) As Boolean
        Try

            ' With no carrier chosen there is nothing to check, so the result is True.
            If String.IsNullOrWhiteSpace(codigoTransportadora) Then
                Return True
            End If

            Dim existeProdutoControlado =
                _notaFiscalVendaServico.ValidarExisteMaterialControladoTransporteSemLicenca(codigoLancamento,
                                                                                             codigoTransportadora,
                                                                                             Mivorio.Empresarial.Negocios.Fcp.Enum.OrigemLancamento _
                                                                                                 .NotaFaturamento)

            If existeProdutoControlado Then
                MsgBox(
                    "A nota possui produto controlado!" & vbNewLine &
                    "Verifique se possui licença liberada nos dados adicionais do cadastro de transportadores.",
                    MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' The function name is assigned before Exit Function, so this path returns False.
                ValidarTransportadora = False
                Exit Function
            End If

        Catch ex As Exception
            ' After a reported error, control falls through to the final Return True.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try

        Return True
    End Function
End Class
