' Builds SQL that finds the latest document number recorded for a material on one day, within the
' current company and branch, and runs it through a repository. RetornaCodigoUltimoLancamento
' reads either purchase-entry or billing tables. On the billing path it appends the caller's query
' text, such as the UNION ALL fragment from RetornaNumeroCupomFiscal, so point-of-sale coupons
' also feed the outer TOP 1. Novo clears the form for a new record, first offering to save pending
' edits.
Imports ADODB
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Materiais

    ''' <summary>
    ''' Only records with CD_STATUS 2 whose date equals data, written as yyyyMMdd text, are matched.
    ''' When faturamento is True the closing ") AS TABELA" is not written here, so query must supply
    ''' it, as RetornaNumeroCupomFiscal's fragment does.
    ''' </summary>
    Private Function RetornaCodigoUltimoLancamento(codigoItem As String, faturamento As Boolean, data As Date, Optional query As String = "") As String
        Dim sql = New System.Text.StringBuilder()

        ' The outer TOP 1 has no ORDER BY, so when a UNION ALL adds a second row, either branch's
        ' row may be returned.
        sql.AppendLine("SELECT TOP 1 NR_DOCUMENTO FROM(")
        sql.AppendLine("SELECT NR_DOCUMENTO FROM (")

        sql.AppendLine($"SELECT TOP 1 NR_DOCUMENTO FROM {If(Not faturamento, "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "TBL_NOTAS_FATURAMENTO")}")
        sql.AppendLine($" INNER JOIN {If(Not faturamento, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "TBL_NOTAS_FATURAMENTO_ITENS")}")
        sql.AppendLine($" ON {If(Not faturamento, "TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA", "TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")}")
        sql.AppendLine($" WHERE {If(Not faturamento, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "TBL_NOTAS_FATURAMENTO_ITENS")}.CD_MATERIAL =" + LiteralTexto(codigoItem))
        sql.AppendLine($" AND {If(Not faturamento, "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "TBL_NOTAS_FATURAMENTO")}.CD_STATUS = 2")
        sql.AppendLine($" AND CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}")
        sql.AppendLine($" AND {If(Not faturamento, "DT_ENTRADA", "DT_EMISSAO")} = '{Format(data, "yyyyMMdd")}'")

        sql.AppendLine($" ORDER BY {If(Not faturamento, "TBL_COMPRAS_NOTAFISCAL_ENTRADA.DT_ENTRADA", "TBL_NOTAS_FATURAMENTO.DT_EMISSAO")} DESC")
        sql.AppendLine(") AS ULTIMO_LANCAMENTO")
        sql.AppendLine($"{If(Not faturamento, ") AS TABELA", $" {query}")}")

        Dim repositorio As Mivorio.Empresarial.DBO.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase()

        Return repositorio.BuscarPorQuery(Of String)(sql.ToString())
    End Function

    ''' <summary>
    ''' Returns only a fragment, not a runnable query. It starts with UNION ALL and closes the outer
    ''' derived table, so it fits as the query argument of RetornaCodigoUltimoLancamento with
    ''' faturamento True.
    ''' </summary>
    Private Function RetornaNumeroCupomFiscal(data As Date, codigoItem As String) As String
        Dim sql = New System.Text.StringBuilder()

        sql.AppendLine("")
        sql.AppendLine("UNION ALL")
        sql.AppendLine("")

        sql.AppendLine("SELECT NR_DOCUMENTO FROM (")
        sql.AppendLine("SELECT TOP 1 TBL_PDV.NR_CUPOM_FISCAL AS NR_DOCUMENTO FROM TBL_PDV")
        sql.AppendLine("INNER JOIN TBL_PDV_ITENS")
        sql.AppendLine("ON TBL_PDV.CD_PDV = TBL_PDV_ITENS.CD_PDV")
        sql.AppendLine("WHERE TBL_PDV.CD_STATUS = 2")
        sql.AppendLine($"AND TBL_PDV_ITENS.CD_MATERIAL = {LiteralTexto(codigoItem)}")
        sql.AppendLine($"AND CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}")
        sql.AppendLine($"AND TBL_PDV.DT_LANCAMENTO = '{Format(data, "yyyyMMdd")}' ")
        sql.AppendLine("ORDER BY TBL_PDV.DT_CUPOM_FISCAL DESC")
        sql.AppendLine(") AS ULTIMO_CUPOM")
        sql.AppendLine(") AS TABELA")

        Return sql.ToString()
    End Function

    Private Shared Function LiteralTexto(valor As String) As String
        ' Doubles embedded apostrophes and treats Nothing as empty, so O'Neil becomes 'O''Neil'
        ' and Nothing becomes ''.
        Return "'" & If(valor, String.Empty).Replace("'", "''") & "'"
    End Function

    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status text paint before the work runs.
            Application.DoEvents()

            ' For Comando 0, the method leaves when the New button is disabled. When Editar is
            ' disabled, it offers to save through Gravar(0) before clearing.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' State 1 is the ADODB open state, so Close runs only on an open recordset.
                If TbMateriais.State = 1 Then TbMateriais.Close()
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The error report carries the method name. The status stays at "Aguarde..." because
            ' the reset to "Pronto." is skipped.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
