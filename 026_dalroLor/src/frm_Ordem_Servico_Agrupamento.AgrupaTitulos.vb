' Groups several service orders into one. It reads the orders the user marked for grouping, picks
' or creates the target order, copies the marked orders' parts and services into it, links each
' marked order to it and recomputes its totals, all inside one transaction that is cancelled on
' any error. The marked-order list built at the start drives every later step, and its first entry
' supplies the header of a newly created order.
Imports System.Reflection
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.Ordem_de_Servico

Partial Public Class frm_Ordem_Servico_Agrupamento

    ''' <summary>
    ''' Groups the service orders marked in the grid (TMP_ORDEM_SERVICO_AGRUPAMENTO.X_AGRUPAR) into
    ''' one order: the order typed in txt_Entidade_Agrupamento, else a new open order with the first
    ''' marked order's header (and the wallet and payment typed for the grouped order, when given).
    ''' Their parts and services are copied (Gera_Itens_OS, Gera_Servicos_OS), the grouped orders
    ''' point to it (CD_ORDEM_AGRUPADA), its totals are worked out and the grid is reloaded.
    ''' </summary>
    Private Sub Agrupa_Titulos()
        Try
            ' The sort by client, then by order, decides which order comes first: with marked
            ' orders 15 (client 3) and 10 (client 8), order 15 supplies the header of a new order.
            Dim Marcadas As DataTable = Tabela_Recordset(Executar_Consulta(
                "SELECT CD_ORDEM FROM DBO.TMP_ORDEM_SERVICO_AGRUPAMENTO WHERE CD_USUARIO = ? AND X_AGRUPAR = 1 AND CD_ORDEM > 0 ORDER BY CD_CLIENTE, CD_ORDEM", CLng(Codigo_Usuario)))
            If Marcadas.Rows.Count = 0 Then
                MsgBox("Nenhuma Ordem de Serviço Selecionada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Agrupar as " & Marcadas.Rows.Count & " Ordens de Serviço Selecionadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Dim Ordens As List(Of OrdemServicoAgrupamento) = Marcadas.Rows.Cast(Of DataRow)().Select(Function(r) New OrdemServicoAgrupamento With {.CodigoOrdem = CInt(r("CD_ORDEM"))}).ToList()

            ' Nothing has been written yet, so a transaction that cannot start just ends the
            ' grouping.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Agrupando Ordens de Serviço."
            Application.DoEvents()

            Dim Cod_Lanc_OS As String
            If IsNumeric(txt_Entidade_Agrupamento.Text) Then
                Cod_Lanc_OS = txt_Entidade_Agrupamento.Text
            Else
                ' Passing DBNull for an empty wallet or payment field makes ISNULL keep the first
                ' order's own value; DS_OBS lists the grouped codes, e.g. "AGRUPAMENTO DAS ORDENS
                ' DE SERVIÇO: 15, 10".
                Executar_Consulta("INSERT INTO DBO.TBL_ORDEM_SERVICO (CD_EMPRESA, CD_FILIAL, CD_USUARIO, CD_USUARIOAT, CD_STATUS, DT_CADASTRO, DT_ATUALIZACAO, CD_CLIENTE, " &
                                  "CD_CARTEIRA, CD_FORMA_PAGAMENTO, DT_EMISSAO, DS_CLIENTE, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, DS_OBS) " &
                                  "SELECT CD_EMPRESA, CD_FILIAL, ?, ?, 1, GETDATE(), GETDATE(), CD_CLIENTE, ISNULL(?, CD_CARTEIRA), ISNULL(?, CD_FORMA_PAGAMENTO), CONVERT(DATE, GETDATE()), " &
                                  "DS_CLIENTE, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, ? FROM DBO.TBL_ORDEM_SERVICO WHERE CD_ORDEM = ?",
                                  CLng(Codigo_Usuario), CLng(Codigo_Usuario),
                                  If(IsNumeric(txt_Carteira_OS.Text), CObj(CLng(txt_Carteira_OS.Text)), DBNull.Value),
                                  If(IsNumeric(txt_FrPagto_OS.Text), CObj(CLng(txt_FrPagto_OS.Text)), DBNull.Value),
                                  "AGRUPAMENTO DAS ORDENS DE SERVIÇO: " & String.Join(", ", Ordens.Select(Function(o) o.CodigoOrdem)),
                                  CLng(Ordens(0).CodigoOrdem))
                ' The code is read right after the insert, within the same transaction, to get the
                ' new order's code.
                Cod_Lanc_OS = CStr(Busca_Identity("TBL_ORDEM_SERVICO"))
            End If

            Call Gera_Itens_OS(Ordens, Cod_Lanc_OS)
            Call Gera_Servicos_OS(Ordens, Cod_Lanc_OS)

            For Each Ordem In Ordens
                Executar_Consulta("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_ORDEM_AGRUPADA = ? WHERE CD_ORDEM = ?", CLng(Cod_Lanc_OS), CLng(Ordem.CodigoOrdem))
            Next

            ' Totals are worked out only after the items and services are copied, so they include
            ' them.
            Executar_Consulta("EXEC DBO.SP_TOTAL_ORDEM_SERVICO ?", CLng(Cod_Lanc_OS))

            If Not Transacao_Finalizar(Me) Then Exit Sub

            MsgBox("Ordens de Serviço Agrupadas na Ordem de Serviço Nr. " & Cod_Lanc_OS & "!", MsgBoxStyle.Information, My.Application.Info.Title)

            Call Carrega_Grid(True)
        Catch ex As Exception
            Try
                ' A failure while cancelling is swallowed so the original error is still reported.
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
