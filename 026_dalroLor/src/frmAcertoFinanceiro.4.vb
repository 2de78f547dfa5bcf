' Gathers the distinct title-situation codes tied to the operations used in one financial
' settlement lot. It builds a three-part UNION query over that lot's cash/account, received-cheque
' and third-party-title entries, each joined to the operation-to-situation table, and runs it
' through RepositorioBase.
Imports Mivorio.Empresarial.Repositorio
Imports System.Text
Partial Public Class frmAcertoFinanceiro
    Inherits System.Windows.Forms.Form

    Private Function RetornarListaSituacoesPermitidas() As ICollection(Of Integer)


        Dim RepositorioBaseDBO As New RepositorioBase
        Dim strSql As New StringBuilder
        Dim lngLote As Long
        ' If the text is not a valid whole number, TryParse leaves lngLote at 0, so "12a" makes
        ' every branch filter on lot 0 instead of raising an error.
        Long.TryParse(txtLote.Text, lngLote)
        strSql.AppendLine(
            "SELECT DISTINCT TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_SITUACOES_TITULOS.CD_SITUACAO_TITULO ")
        strSql.AppendLine("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA ")
        strSql.AppendLine(
            "INNER JOIN TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_SITUACOES_TITULOS ON TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA.CD_OPERACAO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_SITUACOES_TITULOS.CD_OPERACAO ")
        ' The parsed Long, not the raw text box value, goes into each WHERE clause.
        strSql.AppendLine(String.Format("WHERE CD_ACERTO_FINANCEIRO = {0} ", lngLote))


        ' UNION also removes codes repeated across the three sources, so each situation code comes
        ' back once.
        strSql.AppendLine("UNION ")

        strSql.AppendLine(
            "SELECT DISTINCT TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_SITUACOES_TITULOS.CD_SITUACAO_TITULO ")
        strSql.AppendLine("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS ")
        strSql.AppendLine(
            "INNER JOIN TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_SITUACOES_TITULOS ON TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS.CD_OPERACAO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_SITUACOES_TITULOS.CD_OPERACAO ")
        strSql.AppendLine(String.Format("WHERE CD_ACERTO_FINANCEIRO = {0} ", lngLote))

        strSql.AppendLine("UNION ")

        strSql.AppendLine(
            "SELECT DISTINCT TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_SITUACOES_TITULOS.CD_SITUACAO_TITULO ")
        strSql.AppendLine("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS ")
        strSql.AppendLine(
            "INNER JOIN TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_SITUACOES_TITULOS ON TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_OPERACAO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_SITUACOES_TITULOS.CD_OPERACAO ")
        strSql.AppendLine(String.Format("WHERE CD_ACERTO_FINANCEIRO = {0} ", lngLote))


        ' The query selects a single column, which is read back as integers.
        Return RepositorioBaseDBO.BuscarTodosPorQuery(Of Integer)(strSql.ToString)
    End Function

End Class
