' Loads one invoice row, joined to its client entity, as soon as it is constructed, then picks
' between the invoice's due-day value and the client's. The query's column aliases match the
' DadosNotaContrato field names.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio
Imports System.Text
Imports Mivorio.Empresarial.Entities

Public Class CalculoMelhorDiaVencimentoBase
    Private _numeroNota As Integer
    Private _dadosNota As DadosNotaContrato
    Private _repositorio As New RepositorioBase

    Sub New(numeroNota As Integer)
        ' This must be set before the query runs on the next line, because the SQL text embeds
        ' this number.
        Me._numeroNota = numeroNota
        Me._dadosNota = _repositorio.BuscarPorQuery(Of DadosNotaContrato)(RetornarSqlDadosNota)
    End Sub

    Private Function RetornarSqlDadosNota() As String
        Dim retorno As New StringBuilder
        retorno.AppendLine("SELECT NR_MELHOR_DIA_VENCIMENTO as MelhorDiaVencimentoNota,")
        retorno.AppendLine("       NR_MELHOR_DIA as MelhorDiaVencimentoCliente,")
        retorno.AppendLine("       DT_EMISSAO as DataEmissao,")
        retorno.AppendLine("       CD_LANCAMENTO as Codigo")
        retorno.AppendLine("FROM TBL_NOTAS_FATURAMENTO")
        retorno.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_NOTAS_FATURAMENTO.CD_CLIENTE")
        ' The number is formatted straight into the statement text, so each instance reads exactly
        ' one code.
        retorno.AppendLine(String.Format("WHERE CD_LANCAMENTO = {0}", Me._numeroNota))

        Return retorno.ToString
    End Function

    Public Function VerificarMelhorDiaVencimentoContrato() As Integer?
        ' Zero or a negative invoice value returns Nothing, without looking at the client value.
        If Me._dadosNota.MelhorDiaVencimentoNota > 0 Then
            ' Values below 50 are returned as they are, and 50 or above falls back to the client's
            ' day. For example, 15 gives 15, while 99 with client day 10 gives 10.
            Return If(Me._dadosNota.MelhorDiaVencimentoNota < 50, Me._dadosNota.MelhorDiaVencimentoNota, Me._dadosNota.MelhorDiaVencimentoCliente)
        End If
        Return Nothing
    End Function

End Class

Public Class DadosNotaContrato
    Public Codigo As Integer
    Public DataEmissao As Date
    Public MelhorDiaVencimentoCliente As Integer
    Public MelhorDiaVencimentoNota As Integer
End Class
