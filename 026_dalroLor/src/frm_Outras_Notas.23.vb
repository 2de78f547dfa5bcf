' Builds the text of a SQL query that reads the item rows of one note from the issued-notes items
' table, filtering by the note code converted to a number.
Imports System.Text
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

#Region " Rotinas "

    Private Function RetornarSqlPesquisaItensOutrasNotas(ByVal codigoNota As String) As String

        Dim Buffer As New StringBuilder
        Dim numeroNota As Long

        ' A code that is empty, non-numeric or too large for a Long leaves numeroNota at 0, so the
        ' query then filters on CD_NOTA = 0; "00123" parses to 123.
        Long.TryParse(codigoNota, numeroNota)

        Buffer.AppendLine("SELECT CD_ITEM,")
        Buffer.AppendLine("       CD_MATERIAL,")
        Buffer.AppendLine("       DS_MATERIAL,")
        Buffer.AppendLine("       DS_UNIDADE,")
        Buffer.AppendLine("       NR_QUANTIDADE,")
        Buffer.AppendLine("       VL_UNITARIO,")
        Buffer.AppendLine("       VL_TOTAL,")
        Buffer.AppendLine("       AL_ICMS,")
        Buffer.AppendLine("       AL_IPI,")
        Buffer.AppendLine("       VL_FRETE,")
        Buffer.AppendLine("       VL_SEGURO,")
        Buffer.AppendLine("       VL_OUTRAS,")
        Buffer.AppendLine("       VL_DESCONTO_RATEADO,")
        Buffer.AppendLine("       VL_DESCONTO_ITEM,")
        Buffer.AppendLine("       CD_LOTE,")
        Buffer.AppendLine("       CD_ALMOXARIFADO,")
        Buffer.AppendLine("       CD_ALMOFARIDAO_DESTINO,")
        Buffer.AppendLine("       VL_FCP_ST,")
        Buffer.AppendLine("       VL_FCP_ICMS,")
        Buffer.AppendLine("       PR_REDUCAO")
        Buffer.AppendLine("FROM DBO.TBL_NOTAS_EMITIDAS_ITENS")
        ' Only the parsed number goes into the text, so a code of "123" yields WHERE CD_NOTA =
        ' 123.
        Buffer.AppendLine(String.Format("WHERE CD_NOTA = {0}", numeroNota))

        ' Each part ends with a line break from AppendLine, including the WHERE clause.
        Return Buffer.ToString

    End Function

#End Region

End Class
