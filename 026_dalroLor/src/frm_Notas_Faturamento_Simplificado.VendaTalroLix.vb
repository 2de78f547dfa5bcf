Imports System.Reflection
Imports Mivorio.Empresarial.IntegracaoTalroLix

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends the sale of this entry to the duty-free shop service. True when the service returned
    ''' a processed sale.
    ''' </summary>
    Private Function ProcessarVendaTalroLix() As Boolean
        Try
            Dim codigoLancamento As Integer = CInt(lbl_Cod.Text)
            Dim processada As Boolean = New IntegracaoTalroLix(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, ObterCertificado()).Processar(codigoLancamento)
            If processada Then
                MsgBox("Venda processada.", MsgBoxStyle.Information, "TalroLix - Processamento de venda")
            End If
            Return processada
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

End Class
