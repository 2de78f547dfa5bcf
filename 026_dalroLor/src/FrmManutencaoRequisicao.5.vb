' Manages the requisitions listed in dgvRequisicoes, whose rows hold the code, operation and
' selection columns that these methods read. FinalizarRequisicao validates the row and checks the
' user's finalize flag. Inside one transaction it then sets the status and runs stock
' recalculation procedures for each item, commits, and afterwards may update technical sheets and
' post accounting entries. Printing collects the checked rows, loads their entities, enforces
' print and reprint permissions, and flags each newly printed requisition. Other handlers toggle
' row selection, show the operation code as text, and highlight status-1 requisitions that have
' item log entries.
Imports System.Data.Linq.SqlClient
Imports System.Text
Imports BibliotecaRelatorios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Dominio
Imports Mivorio.Empresarial.Dominio.Entidades.Requisicoes
Imports Mivorio.Empresarial.Dominio.FluxoLoja
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor
Imports Mivorio.Empresarial.Relatorios

Partial Public Class FrmManutencaoRequisicao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values match the grid column "RequisicaoCodigoOperacao": 1 is shown as SAÍDA by the
    ''' formatting handler and selects the stock operation code when finalizing.
    ''' </summary>
    Enum Operacoes
        Saidas = 1
        Entradas = 2
    End Enum

#Region "Finalizar Requisicao"

    ''' <summary>
    ''' Finalizes the requisition whose grid row matches codigoRequisicao; First throws if no row
    ''' matches, and that error is handled by the Catch block below.
    ''' </summary>
    Private Sub FinalizarRequisicao(ByVal codigoRequisicao As Integer)
        Dim crsItens As ADODB.Recordset = Nothing
        Try
            Dim row = dgvRequisicoes.Rows.OfType(Of DataGridViewRow).
                Where(Function(x) x.Cells("RequisicaoCodigo").Value = codigoRequisicao).
                First

            ' The caller is built from the row's data, and its validation must pass before any
            ' permission check or database write; a failed validation returns without a message
            ' here.
            Dim ordemServicoRequisicaoCaller As New OrdemServicoRequisicaoCaller(CarregarDadosConstrutoresOrdemServicoRequisicaoCaller(row))
            If Not ordemServicoRequisicaoCaller.callValidar() Then
                Return
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Pemissão de Finalizar Requisição."
            Application.DoEvents()

            Dim X_PERMITIR_FINALIZAR_REQUISICAO As Boolean
            ' Reads the logged user's flag from TBL_USUARIOS; a False result stops before any
            ' transaction opens, so nothing is written.
            X_PERMITIR_FINALIZAR_REQUISICAO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_PERMITIR_FINALIZAR_REQUISICAO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
            If X_PERMITIR_FINALIZAR_REQUISICAO = False Then
                MsgBox("Usuário sem Permissão de Finalizar Requisição de Estoque!" & vbNewLine &
                       "Verifique as Configurações do Usuário." & vbNewLine &
                       "[Menu / Gerenciador Empresa / Cadastro de Usuários].",
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Lançamento."
            Application.DoEvents()

            ' The status update and all stock recalculations share this transaction; if it cannot
            ' start, the method leaves with no changes.
            If Transacao_Iniciar(Me) = False Then
                Exit Sub
            End If

            ' Moving the status off 1 also takes the requisition out of the set that
            ' ObterRequisicoesAlteradas queries.
            CnBanco.Execute(String.Format("UPDATE DBO.TBL_REQUISICAO SET CD_STATUS = 2 WHERE CD_REQUISICAO = {0}", codigoRequisicao))

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Gerando Entrada."
            Application.DoEvents()

            ' A client-side cursor makes RecordCount return the actual row count after the open,
            ' which the check below relies on.
            crsItens = New ADODB.Recordset
            crsItens.ActiveConnection = CnBanco
            ' Defina o tipo de cursor 
            crsItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Returns one row per requisition item, joined with the header's company, branch and
            ' emission date that the stock procedure needs.
            Dim SQLRequisicaoItens As New StringBuilder
            SQLRequisicaoItens.AppendLine("SELECT DBO.TBL_REQUISICAO.CD_REQUISICAO, DBO.TBL_REQUISICAO_ITENS.CD_ID, DBO.TBL_REQUISICAO_ITENS.CD_ALMOXARIFADO,")
            SQLRequisicaoItens.AppendLine("   DBO.TBL_REQUISICAO_ITENS.CD_LOTE, DBO.TBL_REQUISICAO.DT_EMISSAO, DBO.TBL_REQUISICAO.CD_FILIAL, DBO.TBL_REQUISICAO.CD_EMPRESA,")
            SQLRequisicaoItens.AppendLine("   DBO.TBL_REQUISICAO_ITENS.CD_MATERIAL")
            SQLRequisicaoItens.AppendLine("FROM DBO.TBL_REQUISICAO INNER JOIN DBO.TBL_REQUISICAO_ITENS")
            SQLRequisicaoItens.AppendLine("ON DBO.TBL_REQUISICAO.CD_REQUISICAO = DBO.TBL_REQUISICAO_ITENS.CD_REQUISICAO")
            SQLRequisicaoItens.AppendLine(String.Format("WHERE(DBO.TBL_REQUISICAO.CD_REQUISICAO = {0})", codigoRequisicao))

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, crsItens, SQLRequisicaoItens.ToString())

            Dim CodOperacaoEstoque As Integer = 0
            If crsItens.RecordCount > 0 Then
                While crsItens.EOF = False
                    ' The operation comes from the grid row, not the recordset, so every item gets
                    ' the same code: operation 1 maps to 42 and any other value to 50.
                    If row.Cells("RequisicaoCodigoOperacao").Value = 1 Then
                        CodOperacaoEstoque = 42
                    Else
                        CodOperacaoEstoque = 50
                    End If

                    ' Recalculates stock for each item, passing the emission date as a six-digit
                    ' year-month-day string in quotes.
                    CnBanco.Execute(String.Format("PROCEDURE_CALCULA_ESTOQUE {0}, {1}, {2}, {3}, '{4}', {5}, {6}", crsItens("CD_EMPRESA").Value, CodOperacaoEstoque, crsItens("CD_REQUISICAO").Value, crsItens("CD_ID").Value, Format(crsItens("DT_EMISSAO").Value, "yyMMdd"), crsItens("CD_FILIAL").Value, crsItens("CD_MATERIAL").Value))

                    ' Lot and warehouse recalculations run only when the item has a numeric lot or
                    ' warehouse code; items without one skip that procedure.
                    If IsNumeric(crsItens("CD_LOTE").Value) Then
                        CnBanco.Execute(String.Format("SP_CALCULA_ESTOQUE_LOTES {0}, {1}", crsItens("CD_LOTE").Value, crsItens("CD_MATERIAL").Value))
                    End If

                    If IsNumeric(crsItens("CD_ALMOXARIFADO").Value) Then
                        CnBanco.Execute(String.Format("SP_CALCULA_ESTOQUE_ALMOXARIFADO {0}, {1}", crsItens("CD_ALMOXARIFADO").Value, crsItens("CD_MATERIAL").Value))
                    End If

                    crsItens.MoveNext()
                End While
            End If
            ' The recordset is closed and cleared before the commit, so the Catch block does not
            ' try to close it again.
            crsItens.Close()
            crsItens = Nothing

            ' assim atualizo o custo ja alterado 
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If


            '*****************************************************************************************************
            ' Calcular ficha tecnica 
            Dim atualizaFichaTecnica As Boolean = repositorio.BuscarPorQuery(Of Boolean)(String.Format("SELECT X_ATUALIZA_FICHA_TECNICA_NFENTRADA FROM TBL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial))
            ' Both flags are read for the session's company and branch, not the requisition's. The
            ' technical sheet update runs only when both are True, and it happens after the
            ' commit, outside the transaction.
            Dim calculaCustoMedio As Boolean = repositorio.BuscarPorQuery(Of Boolean)(String.Format("SELECT X_CALCULAR_CUSTO_MEDIO FROM TBL_CONFIGURACOES_REQUISICAO WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial))
            If atualizaFichaTecnica Then
                If calculaCustoMedio Then
                    Atualiza_Ficha_Tecnica(6, codigoRequisicao, "", "") ' 6: requisition, as frm_Requisicao passes it
                End If
            End If

            '*****************************************************************************************************

            If RequisicaoConfiguracao.GerarLancamentoContabil Then
                ' Accounting runs only when the requisition configuration enables it, and only
                ' after the stock transaction has been committed.
                frm_Principal.st_Status.Text = "Aguarde ... Gerando Contabilização."
                Application.DoEvents()
                Dim NaoUsarHistoricoPadrao As Boolean
                ' The standard history is bypassed when item 1 of this requisition already has a
                ' numeric CD_HISTORICO in TBL_REQUISICAO_CONTABILIZACAO.
                NaoUsarHistoricoPadrao = IsNumeric(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_HISTORICO", "TBL_REQUISICAO_CONTABILIZACAO", "CD_REQUISICAO = " & codigoRequisicao & " AND CD_ITEM = 1", "", ""))
                Dim Contabilizacao = New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.Requisicao, codigoRequisicao, NaoUsarHistoricoPadrao, Codigo_Usuario)
                Contabilizacao.ProcessarLancamento()
            End If

            If RequisicaoConfiguracao.GerarItemOrdemServicoVinculada AndAlso row.Cells("RequisicaoCodigoOperacao").Value = 1 Then
            End If

        Catch ex As Exception
            ' The recordset is closed only while it is open; it is Nothing if the error came
            ' before it was created or after it was cleared.
            If crsItens IsNot Nothing AndAlso crsItens.State = ADODB.ObjectStateEnum.adStateOpen Then crsItens.Close()
            Transacao_Cancelar(Me)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "ImprimirRelatorio"

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ImprimirRequisicoes()
    End Sub

    ''' <summary>
    ''' Printing needs the print permission. An already printed requisition is skipped with a
    ''' message unless the user may reprint, and the loop goes on to the next one.
    ''' </summary>
    Private Sub ImprimirRequisicoes()
        Try
            If Not Usuario.xControlaImpressaoRequisicao Then
                MsgBox("Usuário sem Permissão para Imprimir Relatório.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim requisicoes = ObterRequisicoesSelecionadas()
            If requisicoes.Count = 0 Then
                MsgBox("Nenhuma Requisição Selecionada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The checked codes form an IN list; for example, codes 10 and 12 give "IN (10,12)".
            ' The list is never empty because the empty case returned above.
            Dim requisicoesEntidades = repositorio.BuscarTodosPorQuery(Of Requisicao)($"{Requisicao.ObterSql()} WHERE CD_REQUISICAO IN ({String.Join(",", requisicoes)})")

            For Each requisicaoAtual In requisicoesEntidades
                If requisicaoAtual.RequisicaoImpressa AndAlso Not Usuario.xControlaReimpressaoRequisicao Then
                    Dim sbMensagem = New StringBuilder()
                    sbMensagem.AppendLine("Usuário sem Permissão para Reimprimir Relatório.")
                    sbMensagem.AppendLine($"A Requisição {requisicaoAtual.CodigoRequisicao} já foi Impressa.")

                    MsgBox(sbMensagem.ToString(), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Continue For
                End If

                ' The printed status is written after the report call, once for each requisition
                ' that passed the permission check.
                ChamarRelatorio(requisicaoAtual)

                GravarStatusImpressao(requisicaoAtual)
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The flag is written only on the first print, so reprints leave the row unchanged.
    ''' </summary>
    Private Sub GravarStatusImpressao(ByVal requisicaoAtual As Requisicao)
        If Not requisicaoAtual.RequisicaoImpressa Then
            repositorio.ExecutarComando($"UPDATE TBL_REQUISICAO SET X_REQUISICAO_IMPRESSA = 1 WHERE CD_REQUISICAO = {requisicaoAtual.CodigoRequisicao}")
        End If
    End Sub

    Private Function ObterRequisicoesSelecionadas() _
                        As List(Of Integer)
        ' A row counts as selected when its checkbox cell is neither Nothing nor False; CInt
        ' converts each code, so a non-numeric code cell throws.
        Return dgvRequisicoes.Rows.OfType(Of DataGridViewRow).
                               Where(Function(x) Not (x.Cells("RequisicaoSelecionar").Value = Nothing OrElse x.Cells("RequisicaoSelecionar").Value = False)).
                               Select(Function(x) CInt(x.Cells("RequisicaoCodigo").Value)).ToList()
    End Function
#End Region

    Private Sub dgvRequisicoes_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRequisicoes.CellContentClick
        Try
            If TypeOf dgvRequisicoes.CurrentCell Is DataGridViewCheckBoxCell Then
                ' Toggles the selection: Nothing or False yields 0, and 0 = 0 stores True; True
                ' yields 1, which stores False.
                dgvRequisicoes.CurrentRow.Cells("RequisicaoSelecionar").Value = If(dgvRequisicoes.CurrentRow.Cells("RequisicaoSelecionar").Value Is Nothing OrElse Not dgvRequisicoes.CurrentRow.Cells("RequisicaoSelecionar").Value, 0, 1) = 0
                Loading_Inicia(False)
                ' After each toggle, the related products are filtered again and the totals
                ' recalculated between the loading indicator calls.
                FiltrarGridProdutosRelacionados()
                ConsiderarDescontoNoTotal()
                Loading_Fim(False)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub dgvRequisicoes_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvRequisicoes.CellFormatting
        ' Changes only the displayed text: "1" shows as SAÍDA and any other value, empty included,
        ' as ENTRADA; the cell keeps the code that FinalizarRequisicao compares with 1.
        If dgvRequisicoes.Columns(e.ColumnIndex).Name = "RequisicaoCodigoOperacao" Then
            If e.Value = "1" Then
                e.Value = "SAÍDA"
            Else
                e.Value = "ENTRADA"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paints rows whose code appears in the logged list PaleGreen and resets every other row to
    ''' the default color, so repeated calls also clear old highlights.
    ''' </summary>
    Private Sub MarcarRequisicoesImpressas()
        Try
            Dim requisicoesAlteradas As List(Of Integer) = ObterRequisicoesAlteradas()
            For Each row As DataGridViewRow In dgvRequisicoes.Rows
                If requisicoesAlteradas.Contains(row.Cells("RequisicaoCodigo").Value) Then
                    row.DefaultCellStyle.BackColor = Color.PaleGreen
                    Continue For
                End If

                row.DefaultCellStyle.BackColor = Color.Empty
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' GROUP BY returns each requisition code once when it has entries in TBL_LOG_REQUISICAO_ITENS
    ''' and its header still has status 1.
    ''' </summary>
    Private Function ObterRequisicoesAlteradas() As List(Of Integer)
        Dim sb As New StringBuilder(260)
        sb.AppendLine("SELECT  TBL_LOG_REQUISICAO_ITENS.CD_REQUISICAO ")
        sb.AppendLine("	FROM TBL_LOG_REQUISICAO_ITENS")
        sb.AppendLine("JOIN TBL_REQUISICAO")
        sb.AppendLine("	ON TBL_REQUISICAO.CD_REQUISICAO = TBL_LOG_REQUISICAO_ITENS.CD_REQUISICAO")
        sb.AppendLine("WHERE TBL_REQUISICAO.CD_STATUS = 1")
        sb.AppendLine("GROUP BY TBL_LOG_REQUISICAO_ITENS.CD_REQUISICAO")

        Return repositorio.BuscarTodosPorQuery(Of Integer)(sb.ToString())
    End Function

    Private Sub FrmManutencaoRequisicao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Pesquisar()
    End Sub

    Private Sub dgvProdutos_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvProdutos.EditingControlShowing
        ' Removing before adding keeps a single KeyPress handler on the editing TextBox, which the
        ' grid reuses across edits; the cast assumes every edited cell hosts a TextBox.
        RemoveHandler CType(e.Control, TextBox).KeyPress, AddressOf SomenteNumerosDecimal_KeyPress
        AddHandler CType(e.Control, TextBox).KeyPress, AddressOf SomenteNumerosDecimal_KeyPress
    End Sub

    Private Function ObterRequisicaoItem(
               ByVal codigoRequisicao As String,
               ByVal codigoItem As String) As RequisicaoItem

        ' The aliases match RequisicaoItem property names so the repository can map the columns.
        Dim sb As New StringBuilder(147)
        sb.AppendLine("SELECT ")
        sb.AppendLine("        CD_REQUISICAO AS CodigoRequisicao,")
        sb.AppendLine("        CD_ITEM AS Item,")
        sb.AppendLine("        NR_QUANTIDADE AS Quantidade,")
        sb.AppendLine("        VL_DESCONTO AS ValorDesconto,")
        sb.AppendLine("        VL_TOTAL AS ValorTotal,")
        sb.AppendLine("        PR_DESCONTO AS PorcentagemDesconto, NR_QUANTIDADE_DEVOLVIDA As QuantidadeDevolvida")
        sb.AppendLine("FROM TBL_REQUISICAO_ITENS ")
        ' The codes arrive as strings and go through Val and CLng, so a non-numeric value enters
        ' the query as 0.
        sb.AppendLine($"        WHERE CD_REQUISICAO = {CLng(Val(codigoRequisicao))}")
        sb.AppendLine($"        AND CD_ITEM = {CLng(Val(codigoItem))}")

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of RequisicaoItem)(sb.ToString())
    End Function

End Class
