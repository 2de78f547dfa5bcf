' Builds the remittance file names for two banks' agreements from each agreement's stored account,
' place and last remittance number, and totals the current user's pending boleto rows.
Imports Mivorio.Empresarial

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    Private Function GerarNomeArquivoUnicred(ByVal convenio As String) As String
        Try

            ' Long.Parse throws on an empty or non-numeric convenio, and the Catch below only
            ' rethrows it.
            Dim dados = DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery($"SELECT NR_CONTACORRENTE, NR_CONTACORRENTE_DV, DS_PRACA, NR_REMESSA FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {Long.Parse(convenio)}")
            Dim contaCorrente = $"{dados.NR_CONTACORRENTE}{dados.NR_CONTACORRENTE_DV}"

            ' Account 12345 with digit 6 gives "0000123456". NR_REMESSA 4 gives "05", but 99 gives
            ' "100" because PadLeft never truncates.
            Return $"R240_{contaCorrente.PadLeft(10, "0"c)}_{dados.DS_PRACA}_{Funcoes.Busca_DataHora_Servidor(4).ToString("ddMMyyyy")}_{(dados.NR_REMESSA + 1).ToString().PadLeft(2, "0"c)}.REM"

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function GerarNomeArquivoCresol(ByVal convenio As String) As String
        Try

            Dim dados = DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery($"SELECT NR_CONTACORRENTE, NR_CONTACORRENTE_DV, DS_PRACA, NR_REMESSA FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {Long.Parse(convenio)}")
            Dim contaCorrente = $"{dados.NR_CONTACORRENTE}{dados.NR_CONTACORRENTE_DV}"

            Return $"R240_{contaCorrente.PadLeft(10, "0"c)}_{dados.DS_PRACA}_{Funcoes.Busca_DataHora_Servidor(4).ToString("ddMMyyyy")}_{(dados.NR_REMESSA + 1).ToString().PadLeft(2, "0"c)}.REM"

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function BuscarQuantidadeSomaTitulos() As Object
        ' With no rows for this user, COUNT gives 0 and SUM yields NULL.
        Return DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery($"SELECT COUNT(CD_LANCAMENTO) AS QUANTIDADE, SUM(VL_SALDO) AS VALOR FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = {Variaveis.Codigo_Usuario}")
    End Function

End Class
