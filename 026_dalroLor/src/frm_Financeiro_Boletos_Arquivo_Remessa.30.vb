' Looks up the CD_SINTEGRA code of the note series used by the invoice with a given electronic
' invoice key, building the SQL text and handing it to the shared repository instance.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Enumeradores
Imports Mivorio.Empresarial.IntegracaoBigData.BigDataEntities
Imports Mivorio.Empresarial.IntegracaoBigData.Servicos
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil.Servicos
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utils
Imports dalroLor.Constantes
Imports Mivorio.Empresarial.Utils.LogErros
Imports Mivorio.Empresarial.Repositorio.Repositorio
Imports Mivorio.Empresarial.Enumeradores.PsDocFiscais
Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits Form

    ''' <summary>
    ''' Returns the series' CD_SINTEGRA column; CD_SERIE only links the invoice row to its series
    ''' row.
    ''' </summary>
    Private Function BuscarSerieNfe(chave As String) As Integer
        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT TBL_EMPRESAS_FILIAIS_SERIE_NOTAS.CD_SINTEGRA FROM TBL_NOTAS_FATURAMENTO")
        sql.AppendLine("INNER JOIN TBL_EMPRESAS_FILIAIS_SERIE_NOTAS ON TBL_NOTAS_FATURAMENTO.CD_SERIE = TBL_EMPRESAS_FILIAIS_SERIE_NOTAS.CD_SERIE")
        ' Single quotes in the key are doubled so it stays inside the SQL literal, e.g. a'b
        ' becomes a''b.
        sql.AppendLine($"WHERE NR_CHAVE_NFE = '{Replace(chave, "'", "''")}'")

        ' The finished query text goes to BuscarPorQuery with Integer as the requested result
        ' type.
        Return RepositorioBaseEmpresarial.ObterInstancia _
                                    .BuscarPorQuery(Of Integer)(sql.ToString)

    End Function

End Class
