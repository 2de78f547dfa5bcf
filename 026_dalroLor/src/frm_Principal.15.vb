' Opens purchasing and financial report windows from the main form's menu. Each Click handler is
' bound to its menu item through a Handles clause. It creates a fresh report form, stores it in a
' form-level field, and passes it to CentraMDIFilho_Relatorio with a string key equal to that
' field's name, a window title, a group label, a report label and an integer. Every purchasing
' handler builds frm_Rel_Compras and passes 4, and every financial handler builds
' frm_Rel_Financeiro and passes 2, so within one menu area the strings are the only arguments that
' change. No handler reads sender or e, and handlers share no state beyond the fields each one
' writes.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Menu Compras"

#Region "Relatórios"

#Region "Solicitação"

    ''' <summary>
    ''' Solicitação report grouped by issue date; the Handles clause ties this method to the menu
    ''' item's Click, so the menu item must stay a WithEvents field under this exact name or the
    ''' binding fails to compile.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Solicitacao_DataEmissao_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Solicitacao_DataEmissao.Click
        ' A new instance is created on every click and overwrites the field's reference, so the
        ' field always points at the most recently opened window of this report.
        frm_Rel_Compras_Solicitacao_Data_Emissao = New frm_Rel_Compras()
        ' The third argument repeats the field name as a string literal; the compiler does not
        ' link them, so renaming the field leaves the literal unchanged and both must be edited
        ' together. The title is typed out rather than built: "Solicitação" plus "Data Emissão"
        ' matches "Relatório de Solicitação Data Emissão".
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Solicitacao_Data_Emissao, "frm_Rel_Compras_Solicitacao_Data_Emissao", "Relatório de Solicitação Data Emissão", "Solicitação", "Data Emissão", 4)
    End Sub


    ''' <summary>
    ''' Same pattern with "Filial" as the report label; the form class and the integer 4 are
    ''' identical to the other purchasing handlers, so only the strings and the field differ.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Solicitacao_Filial_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Solicitacao_Filial.Click
        frm_Rel_Compras_Solicitacao_Filial = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Solicitacao_Filial, "frm_Rel_Compras_Solicitacao_Filial", "Relatório de Solicitação Filial", "Solicitação", "Filial", 4)
    End Sub

    ''' <summary>
    ''' Grouping by "Grupo"; each handler writes its own dedicated field, so opening this report
    ''' does not replace the reference held for any other report.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Solicitacao_Grupo_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Solicitacao_Grupo.Click
        frm_Rel_Compras_Solicitacao_Grupo = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Solicitacao_Grupo, "frm_Rel_Compras_Solicitacao_Grupo", "Relatório de Solicitação Grupo", "Solicitação", "Grupo", 4)
    End Sub

    ''' <summary>
    ''' "SubGrupo" variant, the last one in the Solicitação group; all four handlers in this group
    ''' pass "Solicitação" as the group label.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Solicitacao_SubGrupo_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Solicitacao_SubGrupo.Click
        frm_Rel_Compras_Solicitacao_SubGrupo = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Solicitacao_SubGrupo, "frm_Rel_Compras_Solicitacao_SubGrupo", "Relatório de Solicitação SubGrupo", "Solicitação", "SubGrupo", 4)
    End Sub

#End Region

#Region "Cotação"

    ''' <summary>
    ''' First handler of the Cotação group; every title in this group follows "Relatório de Cotação
    ''' " followed by the report label, for example "Relatório de Cotação Produto" here.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Cotacao_Produto_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Cotacao_Produto.Click
        frm_Rel_Compras_Cotacao_Produto = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Cotacao_Produto, "frm_Rel_Compras_Cotacao_Produto", "Relatório de Cotação Produto", "Cotação", "Produto", 4)
    End Sub

    ''' <summary>
    ''' The handler name says "DataDeEmissao" while the field and key say "Data_Emissao"; the key
    ''' passed must match the field name, not the handler name.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Cotacao_DataDeEmissao_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Cotacao_DataDeEmissao.Click
        frm_Rel_Compras_Cotacao_Data_Emissao = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Cotacao_Data_Emissao, "frm_Rel_Compras_Cotacao_Data_Emissao", "Relatório de Cotação Data Emissão", "Cotação", "Data Emissão", 4)
    End Sub

    ''' <summary>
    ''' Cotação by "Fornecedor"; the same report label also appears under Ordem de Compra and
    ''' Impostos Retidos, where a different group label and key tell the windows apart.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Cotacao_Fornecedor_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Cotacao_Fornecedor.Click
        frm_Rel_Compras_Cotacao_Fornecedor = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Cotacao_Fornecedor, "frm_Rel_Compras_Cotacao_Fornecedor", "Relatório de Cotação Fornecedor", "Cotação", "Fornecedor", 4)
    End Sub

    ''' <summary>
    ''' Cotação by "Filial", paired with its own field so it can be open at the same time as the
    ''' Solicitação Filial report.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Cotacao_Filial_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Cotacao_Filial.Click
        frm_Rel_Compras_Cotacao_Filial = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Cotacao_Filial, "frm_Rel_Compras_Cotacao_Filial", "Relatório de Cotação Filial", "Cotação", "Filial", 4)
    End Sub

    ''' <summary>
    ''' Cotação by "Grupo"; the title, group label and report label are three separate literals, so
    ''' a text change must be made in each where it applies.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Cotacao_Grupo_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Cotacao_Grupo.Click
        frm_Rel_Compras_Cotacao_Grupo = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Cotacao_Grupo, "frm_Rel_Compras_Cotacao_Grupo", "Relatório de Cotação Grupo", "Cotação", "Grupo", 4)
    End Sub

    ''' <summary>
    ''' Closes the Cotação group, which has six handlers, all passing 4 and constructing
    ''' frm_Rel_Compras.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Cotacao_SubGrupo_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Cotacao_SubGrupo.Click
        frm_Rel_Compras_Cotacao_SubGrupo = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Cotacao_SubGrupo, "frm_Rel_Compras_Cotacao_SubGrupo", "Relatório de Cotação SubGrupo", "Cotação", "SubGrupo", 4)
    End Sub

#End Region

#Region "Ordem de Compra"

    ''' <summary>
    ''' Ordem de Compra group; its field names spell the group with underscores ("Ordem_de_Compra")
    ''' while the handler names use "OrdemDeCompra", and only the field-name form is passed as the
    ''' key.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_OrdemDeCompra_Produto_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_OrdemDeCompra_Produto.Click
        frm_Rel_Compras_Ordem_de_Compra_Produto = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Ordem_de_Compra_Produto, "frm_Rel_Compras_Ordem_de_Compra_Produto", "Relatório de Ordem de Compra Produto", "Ordem de Compra", "Produto", 4)
    End Sub

    ''' <summary>
    ''' Issue-date variant for purchase orders; the title reads "Relatório de Ordem de Compra Data
    ''' Emissão", the group label concatenated with the report label after the fixed prefix.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_OrdemDeCompra_DataDeEmissao_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_OrdemDeCompra_DataDeEmissao.Click
        frm_Rel_Compras_Ordem_de_Compra_Data_Emissao = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Ordem_de_Compra_Data_Emissao, "frm_Rel_Compras_Ordem_de_Compra_Data_Emissao", "Relatório de Ordem de Compra Data Emissão", "Ordem de Compra", "Data Emissão", 4)
    End Sub

    ''' <summary>
    ''' "Fornecedor" variant for purchase orders, matching the Cotação handler in shape but writing
    ''' a distinct field and key.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_OrdemDeCompra_Fornecedor_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_OrdemDeCompra_Fornecedor.Click
        frm_Rel_Compras_Ordem_de_Compra_Fornecedor = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Ordem_de_Compra_Fornecedor, "frm_Rel_Compras_Ordem_de_Compra_Fornecedor", "Relatório de Ordem de Compra Fornecedor", "Ordem de Compra", "Fornecedor", 4)
    End Sub

    ''' <summary>
    ''' Purchase orders by "Filial"; like the others, it ignores sender and e, so it behaves the
    ''' same whichever way the Click event is raised.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_OrdemDeCompra_Filial_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_OrdemDeCompra_Filial.Click
        frm_Rel_Compras_Ordem_de_Compra_Filial = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Ordem_de_Compra_Filial, "frm_Rel_Compras_Ordem_de_Compra_Filial", "Relatório de Ordem de Compra Filial", "Ordem de Compra", "Filial", 4)
    End Sub

    ''' <summary>
    ''' Purchase orders by "Grupo"; the fifth argument is always the report label without the group,
    ''' here just "Grupo".
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_OrdemDeCompra_Grupo_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_OrdemDeCompra_Grupo.Click
        frm_Rel_Compras_Ordem_de_Compra_Grupo = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Ordem_de_Compra_Grupo, "frm_Rel_Compras_Ordem_de_Compra_Grupo", "Relatório de Ordem de Compra Grupo", "Ordem de Compra", "Grupo", 4)
    End Sub

    ''' <summary>
    ''' Purchase orders by "SubGrupo", following the same order of steps: assign the field first,
    ''' then pass that same field to the opener.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_OrdemDeCompra_SubGrupo_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_OrdemDeCompra_SubGrupo.Click
        frm_Rel_Compras_Ordem_de_Compra_SubGrupo = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Ordem_de_Compra_SubGrupo, "frm_Rel_Compras_Ordem_de_Compra_SubGrupo", "Relatório de Ordem de Compra SubGrupo", "Ordem de Compra", "SubGrupo", 4)
    End Sub

    ''' <summary>
    ''' The one Ordem de Compra report with no counterpart in the other purchasing groups; its
    ''' report label "Recebimento x Previsão" contains spaces and an "x", while its key uses
    ''' "Recebimento_Previsao" without them.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_OrdemDeCompra_RecebimentoXPrevisao_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_OrdemDeCompra_RecebimentoXPrevisao.Click
        ' The field must be assigned before the next line, because that call receives the field
        ' rather than a local, and it would otherwise receive whatever the field held before.
        frm_Rel_Compras_Ordem_de_Compra_Recebimento_Previsao = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Ordem_de_Compra_Recebimento_Previsao, "frm_Rel_Compras_Ordem_de_Compra_Recebimento_Previsao", "Relatório de Ordem de Compra Recebimento x Previsão", "Ordem de Compra", "Recebimento x Previsão", 4)
    End Sub

#End Region

#Region "Outras Entradas"

    ''' <summary>
    ''' Outras Entradas group, the largest purchasing group at ten handlers; its keys use
    ''' "Outras_Entradas", matching the handler names in this case.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Outras_Entradas_Produto_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Outras_Entradas_Produto.Click
        frm_Rel_Compras_Outras_Entradas_Produto = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Outras_Entradas_Produto, "frm_Rel_Compras_Outras_Entradas_Produto", "Relatório de Outras Entradas Produto", "Outras Entradas", "Produto", 4)
    End Sub

    ''' <summary>
    ''' Grouping by "Entidade", a report label found only in this group among the shown handlers.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Outras_Entradas_Entidade_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Outras_Entradas_Entidade.Click
        frm_Rel_Compras_Outras_Entradas_Entidade = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Outras_Entradas_Entidade, "frm_Rel_Compras_Outras_Entradas_Entidade", "Relatório de Outras Entradas Entidade", "Outras Entradas", "Entidade", 4)
    End Sub

    ''' <summary>
    ''' "Documento" variant; its title follows the fixed-prefix pattern: "Relatório de Outras
    ''' Entradas Documento".
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Outras_Entradas_Documento_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Outras_Entradas_Documento.Click
        frm_Rel_Compras_Outras_Entradas_Documento = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Outras_Entradas_Documento, "frm_Rel_Compras_Outras_Entradas_Documento", "Relatório de Outras Entradas Documento", "Outras Entradas", "Documento", 4)
    End Sub

    ''' <summary>
    ''' "CFOP" is passed in capitals in the key, the title and the report label alike, consistent
    ''' with the field name.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Outras_Entradas_CFOP_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Outras_Entradas_CFOP.Click
        frm_Rel_Compras_Outras_Entradas_CFOP = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Outras_Entradas_CFOP, "frm_Rel_Compras_Outras_Entradas_CFOP", "Relatório de Outras Entradas CFOP", "Outras Entradas", "CFOP", 4)
    End Sub

    ''' <summary>
    ''' Outras Entradas by "Filial"; same form class and integer as every other purchasing report.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Outras_Entradas_Filial_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Outras_Entradas_Filial.Click
        frm_Rel_Compras_Outras_Entradas_Filial = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Outras_Entradas_Filial, "frm_Rel_Compras_Outras_Entradas_Filial", "Relatório de Outras Entradas Filial", "Outras Entradas", "Filial", 4)
    End Sub

    ''' <summary>
    ''' Outras Entradas by "Grupo"; the group label "Outras Entradas" is repeated as a literal in
    ''' each of this group's handlers.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Outras_Entradas_Grupo_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Outras_Entradas_Grupo.Click
        frm_Rel_Compras_Outras_Entradas_Grupo = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Outras_Entradas_Grupo, "frm_Rel_Compras_Outras_Entradas_Grupo", "Relatório de Outras Entradas Grupo", "Outras Entradas", "Grupo", 4)
    End Sub

    ''' <summary>
    ''' Outras Entradas by "SubGrupo", the last of the Filial, Grupo, SubGrupo trio that recurs
    ''' across the purchasing groups.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Outras_Entradas_SubGrupo_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Outras_Entradas_SubGrupo.Click
        frm_Rel_Compras_Outras_Entradas_SubGrupo = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Outras_Entradas_SubGrupo, "frm_Rel_Compras_Outras_Entradas_SubGrupo", "Relatório de Outras Entradas SubGrupo", "Outras Entradas", "SubGrupo", 4)
    End Sub

    ''' <summary>
    ''' First of three Funrural reports; this one's label is plain "Funrural", while the next two
    ''' add a suffix after " - ".
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Outras_Entradas_Funrural_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Outras_Entradas_Funrural.Click
        frm_Rel_Compras_Outras_Entradas_Funrural = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Outras_Entradas_Funrural, "frm_Rel_Compras_Outras_Entradas_Funrural", "Relatório de Outras Entradas Funrural", "Outras Entradas", "Funrural", 4)
    End Sub

    ''' <summary>
    ''' The report label keeps the spaced hyphen, "Funrural - Produtos", while the key joins the
    ''' words with underscores, "Funrural_Produtos", so the display text and the key are not derived
    ''' from each other.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Outras_Entradas_FunruralProdutos_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Outras_Entradas_FunruralProdutos.Click
        frm_Rel_Compras_Outras_Entradas_Funrural_Produtos = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Outras_Entradas_Funrural_Produtos, "frm_Rel_Compras_Outras_Entradas_Funrural_Produtos", "Relatório de Outras Entradas Funrural - Produtos", "Outras Entradas", "Funrural - Produtos", 4)
    End Sub

    ''' <summary>
    ''' "Funrural - Natureza" follows the same split between display text with a hyphen and key with
    ''' underscores as the handler above.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Outras_Entradas_FunruralNatureza_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Outras_Entradas_FunruralNatureza.Click
        frm_Rel_Compras_Outras_Entradas_Funrural_Natureza = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Outras_Entradas_Funrural_Natureza, "frm_Rel_Compras_Outras_Entradas_Funrural_Natureza", "Relatório de Outras Entradas Funrural - Natureza", "Outras Entradas", "Funrural - Natureza", 4)
    End Sub

#End Region

#Region "Impostos Retidos"

    ''' <summary>
    ''' The only handler under Impostos Retidos; it still passes the full set of strings and 4, like
    ''' the larger purchasing groups.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_ImpostosRetidos_Fornecedor_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_ImpostosRetidos_Fornecedor.Click
        frm_Rel_Compras_Impostos_Retidos_Fornecedor = New frm_Rel_Compras()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Impostos_Retidos_Fornecedor, "frm_Rel_Compras_Impostos_Retidos_Fornecedor", "Relatório de Impostos Retidos Fornecedor", "Impostos Retidos", "Fornecedor", 4)
    End Sub

#End Region

#End Region

#End Region


#Region "Menu Financeiro"

#Region "Relatórios"

#Region "Contas a Receber"

    ''' <summary>
    ''' First financial handler: from here on every report uses frm_Rel_Financeiro and passes 2
    ''' instead of 4. Groups by "Cliente" under Contas a Receber.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_Cliente_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_Cliente.Click
        frm_Rel_Financeiro_Contas_Receber_Cliente = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Cliente, "frm_Rel_Financeiro_Contas_Receber_Cliente", "Relatório de Contas a Receber Cliente", "Contas a Receber", "Cliente", 2)
    End Sub

    ''' <summary>
    ''' Receivables by "Carteira"; this report label recurs under Pagamentos and Recebimentos, each
    ''' with its own key.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_Carteira.Click
        frm_Rel_Financeiro_Contas_Receber_Carteira = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Carteira, "frm_Rel_Financeiro_Contas_Receber_Carteira", "Relatório de Contas a Receber Carteira", "Contas a Receber", "Carteira", 2)
    End Sub

    ''' <summary>
    ''' The key shortens the label to "Forma_Pagamento" while the title and report label keep "Forma
    ''' de Pagamento".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento.Click
        frm_Rel_Financeiro_Contas_Receber_Forma_Pagamento = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Forma_Pagamento, "frm_Rel_Financeiro_Contas_Receber_Forma_Pagamento", "Relatório de Contas a Receber Forma de Pagamento", "Contas a Receber", "Forma de Pagamento", 2)
    End Sub

    ''' <summary>
    ''' Receivables by "Vendedor"; like all handlers here, it creates the form before passing it, so
    ''' the opener receives a new, not yet shown instance.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_Vendedor_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_Vendedor.Click
        frm_Rel_Financeiro_Contas_Receber_Vendedor = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Vendedor, "frm_Rel_Financeiro_Contas_Receber_Vendedor", "Relatório de Contas a Receber Vendedor", "Contas a Receber", "Vendedor", 2)
    End Sub

    ''' <summary>
    ''' Receivables by due date; the key uses "Data_Vencimento" while the handler name uses
    ''' "DataDeVencimento".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_DataDeVencimento_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_DataDeVencimento.Click
        frm_Rel_Financeiro_Contas_Receber_Data_Vencimento = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Data_Vencimento, "frm_Rel_Financeiro_Contas_Receber_Data_Vencimento", "Relatório de Contas a Receber Data de Vencimento", "Contas a Receber", "Data de Vencimento", 2)
    End Sub

#End Region

#Region "Contas a Receber - Juros"

    ''' <summary>
    ''' The group label "Contas a Receber - Juros" has a hyphen, but the title drops it: "Relatório
    ''' de Contas a Receber Juros Cliente", so the title is not the prefix plus the group label
    ''' here.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceberJuros_Cliente_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceberJuros_Cliente.Click
        frm_Rel_Financeiro_Contas_Receber_Juros_Cliente = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Juros_Cliente, "frm_Rel_Financeiro_Contas_Receber_Juros_Cliente", "Relatório de Contas a Receber Juros Cliente", "Contas a Receber - Juros", "Cliente", 2)
    End Sub

#End Region

#Region "Contas a Receber - Posição"

    ''' <summary>
    ''' Unlike the Juros handler, this title keeps the hyphen from the group label: "Relatório de
    ''' Contas a Receber - Posição Cliente".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceberPosicao_Cliente_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceberPosicao_Cliente.Click
        frm_Rel_Financeiro_Contas_Receber_Posicao_Cliente = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Posicao_Cliente, "frm_Rel_Financeiro_Contas_Receber_Posicao_Cliente", "Relatório de Contas a Receber - Posição Cliente", "Contas a Receber - Posição", "Cliente", 2)
    End Sub

    ''' <summary>
    ''' Receivables position by due date; its key spells "Data_Vencimento" in full, whereas the
    ''' matching payables position key below uses "DtVencimento".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeVencimento_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeVencimento.Click
        frm_Rel_Financeiro_Contas_Receber_Posicao_Data_Vencimento = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Posicao_Data_Vencimento, "frm_Rel_Financeiro_Contas_Receber_Posicao_Data_Vencimento", "Relatório de Contas a Receber - Posição Data de Vencimento", "Contas a Receber - Posição", "Data de Vencimento", 2)
    End Sub

    ''' <summary>
    ''' Receivables position by issue date, completing the three-report Posição group for
    ''' receivables.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeEmissao_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeEmissao.Click
        frm_Rel_Financeiro_Contas_Receber_Posicao_Data_Emissao = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Posicao_Data_Emissao, "frm_Rel_Financeiro_Contas_Receber_Posicao_Data_Emissao", "Relatório de Contas a Receber - Posição Data de Emissão", "Contas a Receber - Posição", "Data de Emissão", 2)
    End Sub

#End Region

#Region "Contas a Pagar"

    ''' <summary>
    ''' Contas a Pagar by "Fornecedor"; the payables keys use "Contas_Pagar" while the menu item
    ''' names use "ContasAPagar".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAPagar_Fornecedor_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagar_Fornecedor.Click
        frm_Rel_Financeiro_Contas_Pagar_Fornecedor = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Fornecedor, "frm_Rel_Financeiro_Contas_Pagar_Fornecedor", "Relatório de Contas a Pagar Fornecedor", "Contas a Pagar", "Fornecedor", 2)
    End Sub

    ''' <summary>
    ''' Payables by due date; the title follows the usual pattern, "Relatório de Contas a Pagar Data
    ''' de Vencimento".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAPagar_DataDeVencimento_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagar_DataDeVencimento.Click
        frm_Rel_Financeiro_Contas_Pagar_Data_Vencimento = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Data_Vencimento, "frm_Rel_Financeiro_Contas_Pagar_Data_Vencimento", "Relatório de Contas a Pagar Data de Vencimento", "Contas a Pagar", "Data de Vencimento", 2)
    End Sub

#End Region

#Region "Contas a Pagar - Posição"

    ''' <summary>
    ''' Payables position by "Fornecedor"; the title keeps the hyphen, as the receivables position
    ''' titles do.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAPagarPosicao_Fornecedor_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagarPosicao_Fornecedor.Click
        frm_Rel_Financeiro_Contas_Pagar_Posicao_Fornecedor = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Posicao_Fornecedor, "frm_Rel_Financeiro_Contas_Pagar_Posicao_Fornecedor", "Relatório de Contas a Pagar - Posição Fornecedor", "Contas a Pagar - Posição", "Fornecedor", 2)
    End Sub

    ''' <summary>
    ''' The key abbreviates the date as "DtVencimento" while the report label stays "Data de
    ''' Vencimento"; the key must match the field name exactly as written.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeVencimento_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeVencimento.Click
        frm_Rel_Financeiro_Contas_Pagar_Posicao_DtVencimento = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Posicao_DtVencimento, "frm_Rel_Financeiro_Contas_Pagar_Posicao_DtVencimento", "Relatório de Contas a Pagar - Posição Data de Vencimento", "Contas a Pagar - Posição", "Data de Vencimento", 2)
    End Sub

    ''' <summary>
    ''' Payables position by issue date, again with the "Dt" abbreviation in the field and key.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeEmissao_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeEmissao.Click
        frm_Rel_Financeiro_Contas_Pagar_Posicao_DtEmissao = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Posicao_DtEmissao, "frm_Rel_Financeiro_Contas_Pagar_Posicao_DtEmissao", "Relatório de Contas a Pagar - Posição Data de Emissão", "Contas a Pagar - Posição", "Data de Emissão", 2)
    End Sub

#End Region

#Region "Fluxo De Caixa Previsto"

    ''' <summary>
    ''' Fluxo de Caixa Previsto by due date; the key abbreviates "Fluxo_Caixa" and "DtVencimento",
    ''' while the title spells them out.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_DataDeVencimento_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_DataDeVencimento.Click
        frm_Rel_Financeiro_Fluxo_Caixa_Previsto_DtVencimento = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Fluxo_Caixa_Previsto_DtVencimento, "frm_Rel_Financeiro_Fluxo_Caixa_Previsto_DtVencimento", "Relatório de Fluxo de Caixa Previsto Data de Vencimento", "Fluxo de Caixa Previsto", "Data de Vencimento", 2)
    End Sub

    ''' <summary>
    ''' "Projeções" keeps its accent in the title and report label, but the field and key use
    ''' "Projecoes" without it.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Projecoes_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Projecoes.Click
        frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Projecoes = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Projecoes, "frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Projecoes", "Relatório de Fluxo de Caixa Previsto Projeções", "Fluxo de Caixa Previsto", "Projeções", 2)
    End Sub

    ''' <summary>
    ''' "Posições" variant; like "Projeções", the accent appears only in the display strings, and
    ''' the key uses "Posicoes".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Posicoes_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Posicoes.Click
        frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Posicoes = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Posicoes, "frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Posicoes", "Relatório de Fluxo de Caixa Previsto Posições", "Fluxo de Caixa Posições", "Posições", 2)
    End Sub

#End Region

#Region "Fluxo De Caixa Realizado"

    ''' <summary>
    ''' The only handler for Fluxo de Caixa Realizado; its title inserts "por", giving "Relatório de
    ''' Fluxo de Caixa Realizado por Data de Pagamento".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado_DataDePagamento_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado_DataDePagamento.Click
        frm_Rel_Financeiro_Fluxo_Caixa_Realizado_DtPagamento = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Fluxo_Caixa_Realizado_DtPagamento, "frm_Rel_Financeiro_Fluxo_Caixa_Realizado_DtPagamento", "Relatório de Fluxo de Caixa Realizado por Data de Pagamento", "Fluxo de Caixa Realizado", "Data de Pagamento", 2)
    End Sub

#End Region

#Region "Fluxo de Caixa Previsto x Realizado"

    ''' <summary>
    ''' The handler and its Handles target, CentroDeCustosToolStripMenuItem, do not follow the mnu_
    ''' naming used by the other handlers, but this one is wired and behaves the same way. Its title
    ''' also uses "por" before the report label.
    ''' </summary>
    Private Sub CentroDeCustosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CentroDeCustosToolStripMenuItem.Click
        frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Realizado_Centro_Custos = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Realizado_Centro_Custos, "frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Realizado_Centro_Custos", "Relatório de Fluxo de Caixa Previsto X Realizado por Centro de Custos", "Fluxo de Caixa Previsto x Realizado", "Centro de Custos", 2)
    End Sub

#End Region

#Region "Extrato Conta Corrente"

    ''' <summary>
    ''' First Extrato Conta Corrente report; its title ends at the group label, "Relatório de
    ''' Extrato Conta Corrente", without repeating the report label "Conta Corrente".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrente_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrente.Click
        frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente, "frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente", "Relatório de Extrato Conta Corrente", "Extrato Conta Corrente", "Conta Corrente", 2)
    End Sub

    ''' <summary>
    ''' The Layout 2 variant shares the group label with the plain report; the key ends in
    ''' "_Layout2" and the report label reads "Conta Corrente Layout 2", with a space.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout2_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout2.Click
        frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout2 = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout2, "frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout2", "Relatório de Extrato Conta Corrente Layout 2", "Extrato Conta Corrente", "Conta Corrente Layout 2", 2)
    End Sub

    ''' <summary>
    ''' The Layout 4 variant, built the same way as Layout 2; each layout writes its own field, so
    ''' the three statement windows keep separate references.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout4_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout4.Click
        frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout4 = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout4, "frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout4", "Relatório de Extrato Conta Corrente Layout 4", "Extrato Conta Corrente", "Conta Corrente Layout 4", 2)
    End Sub

    ''' <summary>
    ''' The key shortens "Movimento" to "Mov" while the title and report label keep "Movimento Conta
    ''' Contábil".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ExtratoContaCorrente_MovimentoContaContabil_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ExtratoContaCorrente_MovimentoContaContabil.Click
        frm_Rel_Financeiro_Extrato_Conta_Corrente_Mov_Conta_Contabil = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Extrato_Conta_Corrente_Mov_Conta_Contabil, "frm_Rel_Financeiro_Extrato_Conta_Corrente_Mov_Conta_Contabil", "Relatório de Extrato Conta Corrente - Movimento Conta Contábil", "Extrato Conta Corrente", "Movimento Conta Contábil", 2)
    End Sub


#End Region

#Region "Pagamentos"

    ''' <summary>
    ''' Pagamentos group, four handlers; this one groups by "Fornecedor".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Pagamentos_Fornecedor_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Pagamentos_Fornecedor.Click
        frm_Rel_Financeiro_Pagamentos_Fornecedor = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Pagamentos_Fornecedor, "frm_Rel_Financeiro_Pagamentos_Fornecedor", "Relatório de Pagamentos Fornecedor", "Pagamentos", "Fornecedor", 2)
    End Sub

    ''' <summary>
    ''' Payments by payment date; the key uses "DtPagamento", the same abbreviation as the Fluxo de
    ''' Caixa Realizado key.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Pagamentos_DataDePagamento_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Pagamentos_DataDePagamento.Click
        frm_Rel_Financeiro_Pagamentos_DtPagamento = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Pagamentos_DtPagamento, "frm_Rel_Financeiro_Pagamentos_DtPagamento", "Relatório de Pagamentos Data de Pagamento", "Pagamentos", "Data de Pagamento", 2)
    End Sub

    ''' <summary>
    ''' Payments by "Conta Contábil"; the accent is kept in the display strings and dropped in the
    ''' key "Conta_Contabil".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Pagamentos_ContaContabil_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Pagamentos_ContaContabil.Click
        frm_Rel_Financeiro_Pagamentos_Conta_Contabil = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Pagamentos_Conta_Contabil, "frm_Rel_Financeiro_Pagamentos_Conta_Contabil", "Relatório de Pagamentos Conta Contábil", "Pagamentos", "Conta Contábil", 2)
    End Sub

    ''' <summary>
    ''' Payments by "Carteira", the last handler in the Pagamentos group.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Pagamentos_Carteira_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Pagamentos_Carteira.Click
        frm_Rel_Financeiro_Pagamentos_Carteira = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Pagamentos_Carteira, "frm_Rel_Financeiro_Pagamentos_Carteira", "Relatório de Pagamentos Carteira", "Pagamentos", "Carteira", 2)
    End Sub

#End Region

#Region "Recebimentos"

    ''' <summary>
    ''' Recebimentos group, three handlers; this one groups by "Cliente".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Recebimentos_Cliente_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Recebimentos_Cliente.Click
        frm_Rel_Financeiro_Recebimentos_Cliente = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Recebimentos_Cliente, "frm_Rel_Financeiro_Recebimentos_Cliente", "Relatório de Recebimentos Cliente", "Recebimentos", "Cliente", 2)
    End Sub

    ''' <summary>
    ''' Receipts by receipt date; the key uses "DtRecebimento" while the report label spells out
    ''' "Data de Recebimento".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Recebimentos_DataDeRecebimento_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Recebimentos_DataDeRecebimento.Click
        frm_Rel_Financeiro_Recebimentos_DtRecebimento = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Recebimentos_DtRecebimento, "frm_Rel_Financeiro_Recebimentos_DtRecebimento", "Relatório de Recebimentos Data de Recebimento", "Recebimentos", "Data de Recebimento", 2)
    End Sub

    ''' <summary>
    ''' Last handler in the class: receipts by "Carteira", with the same form class, integer 2 and
    ''' step order as every other financial report.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Recebimentos_Carteira_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Recebimentos_Carteira.Click
        frm_Rel_Financeiro_Recebimentos_Carteira = New frm_Rel_Financeiro()
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Recebimentos_Carteira, "frm_Rel_Financeiro_Recebimentos_Carteira", "Relatório de Recebimentos Carteira", "Recebimentos", "Carteira", 2)
    End Sub


#End Region

#End Region

#End Region


End Class
