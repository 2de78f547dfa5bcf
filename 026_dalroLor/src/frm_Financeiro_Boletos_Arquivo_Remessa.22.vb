' Works out the boleto discount for a remittance file as digits only. The client's own discount
' percentage, found by CPF/CNPJ, is used first; the agreement percentage for the company and
' branch is used only when the client's is not positive.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    Private Function RetornaValorDesconto(numeroCpfCnpjCliente As String, numeroConvenio As Integer, codigoEmpresa As Integer, codigoFilial As Integer, valorSaldo As Decimal) As String

        Try

            Dim valorDesconto As String = ""

            valorDesconto = New EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterEntidadeCpfCnpj(numeroCpfCnpjCliente).PercentualDescontoBoleto

            ' The string is compared as a number by implicit conversion.
            If valorDesconto > 0 Then

                ' Example: 5 percent of a balance of 200 is 10, formatted with two decimals in the
                ' current culture.
                valorDesconto = $"{(Decimal.Parse(valorDesconto) / 100) * valorSaldo:N}"

            Else

                valorDesconto = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscaValorDescontoPorConvenio(numeroConvenio, codigoEmpresa, codigoFilial)

                If valorDesconto > 0 Then
                    valorDesconto = $"{(Decimal.Parse(valorDesconto) / 100) * valorSaldo:N}"
                End If

            End If

            ' Commas become dots and then every dot is removed, so "10,00" becomes "1000".
            Return valorDesconto.Replace(",", ".").Replace(".", "")

        Catch ex As Exception
            ' After the error is reported, the function ends without a Return, so the caller gets
            ' Nothing.
            Call Trata_Erros(String.Format("{0}{1}" &
                        "Natureza do Evento: {2}",
                        ex.Message,
                        vbNewLine,
                        System.Reflection.MethodBase.GetCurrentMethod.Name),
                        Me.Name, Nothing)
        End Try

    End Function


End Class
