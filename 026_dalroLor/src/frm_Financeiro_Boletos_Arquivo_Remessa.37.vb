' Builds fixed-width text fields for the boleto remittance file: the Unicred discount value, the
' discount date, the two-digit command code and the daily interest amount. ObterComandoBaixa loads
' the agreement through _repositorioFinanceiro using Cd_Convenio on every call.
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits Form

    Private Function ObterValorDescontoUnicred(porcentagemDescontoEntidade As Decimal, porcentagemDescontoContaCorrente As Decimal, valorParcela As Decimal) As Decimal
        ' The entity percentage wins whenever it is positive; otherwise the current-account
        ' percentage is used.
        Dim porcentagemDesconto = If(porcentagemDescontoEntidade > 0, porcentagemDescontoEntidade, porcentagemDescontoContaCorrente)

        If porcentagemDesconto <= 0 Then
            Return 0
        End If

        ' For example, a parcel of 150 at 2.5 percent gives 3.75.
        Return Math.Round(valorParcela * (porcentagemDesconto / 100), 2)

    End Function

    Private Function ObterDataDesconto(dataVencimento As Date, numeroDiasDesconto As Integer, valorDesconto As Decimal) As String
        ' The zero date is returned only when both the day count and the value are zero or less.
        If (numeroDiasDesconto <= 0 And valorDesconto <= 0) Then Return "00000000"
        Return Format(dataVencimento.AddDays(numeroDiasDesconto * -1), "ddMMyyyy")
    End Function

    Private Function ObterComandoBaixa(gerarOcorrencia As Boolean, ocorrenciaAlteracao As Boolean) As String
        Dim convenio As Convenio = _repositorioFinanceiro.ObterConvenio(Cd_Convenio)

        ' The write-off code takes precedence over the alteration flag whenever an occurrence is
        ' requested.
        If gerarOcorrencia = False Then
            If ocorrenciaAlteracao = False Then
                Return "01"
            Else
                Return String.Format("{0}", convenio.CodigoComandoAlteracaoVencimento).PadLeft(2, "0"c)
            End If
        Else
            Return String.Format("{0}", convenio.CodigoComandoBaixa).PadLeft(2, "0"c)
        End If
    End Function

    Private Function RetornarValorJurosDiario(valorSaldo As Double, prJuros As String) As String
        Dim jurosDiario As Double = valorSaldo * CDbl(prJuros) / 100
        ' For example, a balance of 1000 at 0.033 percent gives 0.33, which is below 1, so the
        ' result is padded to 15 digits with no suffix.
        Dim gerarValorDeCentavos = If(jurosDiario.ToString.Length > 2 AndAlso jurosDiario < 1, True, False)

        Return Math.Round(jurosDiario, 2).ToString.Replace(",", "").PadLeft(If(gerarValorDeCentavos, 15, 13), "0"c) &
               If(gerarValorDeCentavos, "", "00")
    End Function

End Class
