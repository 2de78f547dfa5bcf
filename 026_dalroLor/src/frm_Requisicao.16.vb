' Checks whether the requisition was printed, opens the document import window, and validates
' stock for each item of a requisition. ValidarEstoqueRequisicao checks items in stored order and
' returns the message for the first one that fails, or an empty string when all pass.
Imports System.Drawing.Printing
Imports Mivorio.Funcoes.Filtro
Imports System.Windows.Forms
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Requisicao

Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

    Private Function RequisicaoFoiImpressa() As Boolean
        ' CLng throws if txt_Codigo does not hold a number, so a code must be loaded first.
        Return Repositorio.BuscarPorQuery(Of Boolean)($"SELECT X_REQUISICAO_IMPRESSA FROM TBL_REQUISICAO WHERE CD_REQUISICAO = {CLng(txt_Codigo.Text)}")
    End Function

    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click

        If IsNumeric(lbl_Cod.Text) Then
            ' Records this form's name before the import window opens, only when lbl_Cod is
            ' numeric.
            Variaveis.frm_Chamou = Me.Name
            Procedures.Centra_Detalhamento(dalroLor.frm_Importar_Arquivos, 0)
        End If

    End Sub

    Private Function ValidarEstoqueRequisicao(codRequisicao As Integer) As String

        Dim itensRequisicao As List(Of RequisicaoItem) = _contexto.BuscarTodosRegistros(Of RequisicaoItem)(Function(x) x.CodigoRequisicao = codRequisicao).ToList

        For Each item In itensRequisicao

            Dim codProduto As Integer = item.CodigoMaterial
            ' A missing almoxarifado or lote becomes 0, which selects the non-lot stock lookup and
            ' drops that filter from the sum below.
            Dim codAlmoxarifado = If(item.CodigoAlmoxarifado.HasValue, item.CodigoAlmoxarifado.Value, 0)
            Dim codLote = If(item.CodigoLote.HasValue, item.CodigoLote.Value, 0)
            Dim quantidadeSolicitada = item.NumeroQuantidade

            Dim DS_Prod_Estoque As DataSet

            Dim existeEstoque As Double

            If codLote > 0 Then
                DS_Prod_Estoque = Funcoes.Get_Estoque_Produto_Lotes(codProduto, codLote, False)
            Else
                DS_Prod_Estoque = Funcoes.Get_Estoque_Produto(codProduto, Variaveis.Codigo_Filial, codAlmoxarifado)
            End If

            ' No stock row counts as zero available and fails the item at once.
            If DS_Prod_Estoque Is Nothing OrElse DS_Prod_Estoque.Tables.Count = 0 OrElse DS_Prod_Estoque.Tables(0).Rows.Count = 0 Then
                Return $"Estoque não disponível para o material {codProduto}!" & vbNewLine & $"Quantidade disponível: 0,00" & vbNewLine & $"Quantidade solicitada: {Format(quantidadeSolicitada, "Standard")}"
            End If

            ' Only the first row's NR_ESTOQUE is used.
            existeEstoque = DS_Prod_Estoque.Tables(0).Rows(0)("NR_ESTOQUE")

            Dim filtroRequisicao As String = ""
            filtroRequisicao &= $"CD_MATERIAL = {codProduto} "

            filtroRequisicao &= $"{If(codAlmoxarifado > 0, $"AND CD_ALMOXARIFADO = {codAlmoxarifado} ", "")}"
            filtroRequisicao &= $"{If(codLote > 0, $"AND CD_LOTE = {codLote} ", "")}"
            filtroRequisicao &= $"AND CD_EMPRESA = {Variaveis.Codigo_Empresa} "
            filtroRequisicao &= $"AND CD_FILIAL = {Variaveis.Codigo_Filial} "
            filtroRequisicao &= "AND CD_STATUS = 1 "

            ' Excludes the requisition being validated so its own items are not counted with the
            ' others.
            filtroRequisicao &= $"AND CD_REQUISICAO <> {codRequisicao}"

            Dim itensRequisicaoEmAberto As String = Funcoes.Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_REQUISICAO_ITENS", filtroRequisicao)

            ' A non-numeric sum, such as when no rows match, is treated as zero.
            If Not IsNumeric(itensRequisicaoEmAberto) Then
                itensRequisicaoEmAberto = "0"
            End If

            ' With stock 10 and 4 in other status-1 requisitions, requesting 7 gives 11 > 10 and
            ' fails, while requesting 6 gives 10 and passes.
            If (quantidadeSolicitada + CDbl(itensRequisicaoEmAberto)) > existeEstoque Then
                Return $"Estoque insuficiente para o material {codProduto}!" & vbNewLine & $"Quantidade disponível: {Format(existeEstoque, "Standard")}" & vbNewLine & $"Outras requisições: {Format(itensRequisicaoEmAberto, "Standard")}" & vbNewLine & $"Quantidade solicitada: {Format(quantidadeSolicitada, "Standard")}"
            End If
        Next

        Return String.Empty

    End Function

End Class
