' Builds two fields for a Santander boleto remittance: the discount deadline as a ddMMyy date and
' the discount amount as 13 zero-padded digits.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Parcelas_a_receber
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Microsoft.Office.Interop.Word
Imports Font = System.Drawing.Font
Imports Mivorio.Empresaria.DBO

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "Metodos SANTANDER"

    Private Function DataLimiteConcessaoDescontoSantander(ByVal dataVencimento As Date, ByVal porcentagemDescontoContaCorrente As Decimal, ByVal diasDescontoBoleto As Integer, ByVal diasDescontoBoletoCliente As Integer) As String

        ' Client-specific days take precedence over the account's days and percentage.
        If diasDescontoBoletoCliente > 0 Then
            Return Format(dataVencimento.AddDays(diasDescontoBoletoCliente * -1), "ddMMyy")
        Else
            If diasDescontoBoleto <> 0 AndAlso porcentagemDescontoContaCorrente > 0 Then
                Return Format(dataVencimento.AddDays(diasDescontoBoleto * -1), "ddMMyy")
            Else
                ' "000000" is returned only when both days and percentage are zero; any other mix
                ' subtracts the boleto days, so 0 days with 5 percent gives the due date itself.
                If diasDescontoBoleto = 0 AndAlso porcentagemDescontoContaCorrente = 0 Then
                    Return "000000"
                End If

                Return Format(dataVencimento.AddDays(diasDescontoBoleto * -1), "ddMMyy")
            End If
        End If
    End Function

    Private Function ValorDescontoConcedidoSantander(ByVal valorParcela As Decimal, ByVal porcentagemDescontoContaCorrente As Decimal,
                                                    ByVal porcentagemDescontoEntidade As Decimal) As String
        ' A nonzero entity percentage overrides the account percentage.
        If porcentagemDescontoEntidade <> 0 Then
            ' For example, 1000.00 at 2 percent gives 20, formatted with two decimals; stripping
            ' separators leaves "2000", padded to "0000000002000".
            Return Funcoes.ObterSomenteNumeros(Format(((valorParcela * porcentagemDescontoEntidade) / 100), "Standard").ToString()).PadLeft(13, "0"c)
        Else
            Return Funcoes.ObterSomenteNumeros(Format(((valorParcela * porcentagemDescontoContaCorrente) / 100), "Standard").ToString()).PadLeft(13, "0"c)
        End If

    End Function

#End Region

End Class
