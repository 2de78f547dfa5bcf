' Wires the main form's menu items to the windows they open, and each Click handler does nothing
' beyond one call, or two for reports. Plain screens are passed as they stand to CentraMDIFilho,
' with Me as the parent and the integer 1. The password screen goes to
' Centra_Pesquisa_Sem_Maximizar with no parent. Every report item first stores a new
' frm_Rel_Faturamento or frm_Rel_Materiais object in a field named after the report. It then
' passes that object to CentraMDIFilho_Relatorio together with the field's name as a string, a
' window title, a family label, a variant label and an integer. Within one form class, those
' string arguments are the only thing that differ from one report call to the next.
Imports dalroLor.Procedures

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Menu Financeiro"

    ''' <summary>
    ''' Opens the PEFIN settings screen. No New comes before the call, so this handler reuses
    ''' whatever object frm_Financeiro_PEFIN_Configuracoes refers to instead of building one per
    ''' click, unlike the report handlers further down. The Handles clause ties this Sub to the menu
    ''' item's Click event by the item's field name, so renaming the menu item means editing the
    ''' clause as well.
    ''' </summary>
    Private Sub mnu_Financeiro_PEFIN_Configuracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Financeiro_PEFIN_Configuracoes.Click
        CentraMDIFilho(Me, frm_Financeiro_PEFIN_Configuracoes, 1)
    End Sub

    ''' <summary>
    ''' Same pattern as the settings handler: the occurrences screen is passed without New, with Me
    ''' as parent and the same integer 1, so both PEFIN items reach CentraMDIFilho in an identical
    ''' way.
    ''' </summary>
    Private Sub mnu_Financeiro_PEFIN_Ocorrencias_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Financeiro_PEFIN_Ocorrencias.Click

        CentraMDIFilho(Me, frm_Financeiro_PEFIN_Ocorrencias, 1)

    End Sub

#End Region
    ''' <summary>
    ''' Unlike the billing reports below, this stock report is built on frm_Rel_Materiais and passes
    ''' 3 as the last argument, the same value used by every frm_Rel_Materiais call here. The title
    ''' says "Estoque Geral Empresa" while the family and variant labels are "Estoque Geral" and
    ''' "Almoxarifado"; the three are separate literals and nothing derives one from another.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueGeral_Almoxarifado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueGeral_Almoxarifado.Click

        ' New runs on every click, so each click builds a fresh report object and overwrites the
        ' field. The object stored there by an earlier click is no longer reachable through this
        ' field.
        frm_Rel_Materiais_Estoque_Geral_Almoxarifado = New frm_Rel_Materiais

        ' The third argument spells the field's own name letter for letter, as it does in every
        ' report handler. The compiler does not link the literal to the field, so renaming the
        ' field needs a matching edit to the string.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Geral_Almoxarifado, "frm_Rel_Materiais_Estoque_Geral_Almoxarifado", "Relatório de Estoque Geral Empresa", "Estoque Geral", "Almoxarifado", 3)

    End Sub

    ''' <summary>
    ''' Opens the sales-goal screen for groups in the same way as the PEFIN screens: no New, Me as
    ''' parent and the integer 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Metas_Venda_Grupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Metas_Venda_Grupo.Click
        CentraMDIFilho(Me, frm_Materiais_Grupo_Metas, 1)
    End Sub

    ''' <summary>
    ''' Starts the four sales-goal reports, which share the class frm_Rel_Faturamento, the family
    ''' label "Metas de Venda" and the integer 1. They differ only in field, name string, title and
    ''' variant label.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Metas_Venda_Grupos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Metas_Venda_Grupos.Click
        frm_Rel_Faturamento_Metas_Venda_Grupo = New frm_Rel_Faturamento
        ' Example: the Grupo report gives field frm_Rel_Faturamento_Metas_Venda_Grupo, the same
        ' name as a string, title "Relatório de Metas de Venda - Grupo", family "Metas de Venda"
        ' and variant "Grupo".
        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Metas_Venda_Grupo, "frm_Rel_Faturamento_Metas_Venda_Grupo", "Relatório de Metas de Venda - Grupo", "Metas de Venda", "Grupo", 1)
    End Sub

    ''' <summary>
    ''' The analysis variant keeps the family label "Metas de Venda" and changes only the variant to
    ''' "Análise - Grupo". The handler name contains "Analise_Metas", but the field and name string
    ''' drop "Metas" and read Metas_Venda_Analise_Grupo.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Grupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Grupo.Click
        frm_Rel_Faturamento_Metas_Venda_Analise_Grupo = New frm_Rel_Faturamento
        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Metas_Venda_Analise_Grupo, "frm_Rel_Faturamento_Metas_Venda_Analise_Grupo", "Relatório de Metas de Análise de Venda - Grupo", "Metas de Venda", "Análise - Grupo", 1)
    End Sub

    ''' <summary>
    ''' Product counterpart of the group goal report. The field, name string, title and variant all
    ''' say Produto, while the menu item's name uses the plural Produtos.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Metas_Venda_Produtos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Metas_Venda_Produtos.Click
        frm_Rel_Faturamento_Metas_Venda_Produto = New frm_Rel_Faturamento
        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Metas_Venda_Produto, "frm_Rel_Faturamento_Metas_Venda_Produto", "Relatório de Metas de Venda - Produto", "Metas de Venda", "Produto", 1)
    End Sub

    ''' <summary>
    ''' Product analysis report. As with the group analysis, the menu name has
    ''' "Analise_Metas_Produtos" while the field reads Metas_Venda_Analise_Produto. Keep the string
    ''' literal matched to the field, not to the menu name.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Produtos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Produtos.Click
        frm_Rel_Faturamento_Metas_Venda_Analise_Produto = New frm_Rel_Faturamento
        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Metas_Venda_Analise_Produto, "frm_Rel_Faturamento_Metas_Venda_Analise_Produto", "Relatório de Metas de Análise de Venda - Produto", "Metas de Venda", "Análise - Produto", 1)
    End Sub

    ''' <summary>
    ''' The password screen is the only call here to Centra_Pesquisa_Sem_Maximizar. It takes just
    ''' the form, with no Me parent and no integer, and like the PEFIN screens it is passed without
    ''' New.
    ''' </summary>
    Private Sub mnu_Administracao_Alterar_Senha_Usuario_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Administracao_Alterar_Senha_Usuario.Click
        Centra_Pesquisa_Sem_Maximizar(frm_Usuarios_Alterar_Senha)
    End Sub

    ''' <summary>
    ''' First of three promotion reports. They share frm_Rel_Materiais, the integer 3 and the family
    ''' label "Promoção", and their variants are Produto, Sub-Grupo and Marca.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Produtos_Promocao_Produto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Estoque_Relatorios_Produtos_Promocao_Produto.Click

        ' A new frm_Rel_Materiais goes into the promotion field on each click. The earlier
        ' instance stays only where other references may keep it.
        frm_Rel_Materiais_Promocao = New frm_Rel_Materiais

        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Promocao, "frm_Rel_Materiais_Promocao", "Relatório de Produtos em Promoção", "Promoção", "Produto", 3)

    End Sub

    ''' <summary>
    ''' The variant label here is written "Sub-Grupo" with a hyphen, while the billing reports use
    ''' "SubGrupo". Labels are passed exactly as written, so each handler sets its own spelling.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Produtos_Promocao_SubGrupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Estoque_Relatorios_Produtos_Promocao_SubGrupo.Click

        frm_Rel_Materiais_Promocao_SubGrupo = New frm_Rel_Materiais

        ' Title "Relatório de Produtos em Promoção por Sub-Grupo" is a full literal; the promotion
        ' titles do not follow the "Relatório de family variant" shape used by the billing
        ' reports.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Promocao_SubGrupo, "frm_Rel_Materiais_Promocao_SubGrupo", "Relatório de Produtos em Promoção por Sub-Grupo", "Promoção", "Sub-Grupo", 3)

    End Sub

    ''' <summary>
    ''' Brand promotion report. It follows the two handlers above, with Marca in the field, the name
    ''' string and the variant label.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Produtos_Promocao_Marca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Estoque_Relatorios_Produtos_Promocao_Marca.Click

        frm_Rel_Materiais_Promocao_Marca = New frm_Rel_Materiais

        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Promocao_Marca, "frm_Rel_Materiais_Promocao_Marca", "Relatório de Produtos em Promoção por Marca", "Promoção", "Marca", 3)

    End Sub

    ''' <summary>
    ''' From here to the Peso handler, every billing report stores a new frm_Rel_Faturamento in a
    ''' field named frm_Rel_Faturamento_X, passes family "Faturamento", variant X and the integer 1.
    ''' Its title is the literal "Relatório de Faturamento X". Example: for Produto, the title
    ''' "Relatório de Faturamento Produto" is "Relatório de " plus "Faturamento" plus " Produto",
    ''' but it is written out in full rather than built from the labels.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Produto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Produto.Click
        frm_Rel_Faturamento_Produto = New frm_Rel_Faturamento

        ' To add a billing report, copy this shape: declare the field, assign New, and pass the
        ' field, its exact name string, the title, "Faturamento", the variant and 1.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Produto, "frm_Rel_Faturamento_Produto", "Relatório de Faturamento Produto", "Faturamento", "Produto", 1)
    End Sub

    ''' <summary>
    ''' Brand billing report; only the suffix Marca changes from the product handler.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Marca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Marca.Click
        frm_Rel_Faturamento_Marca = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Marca, "frm_Rel_Faturamento_Marca", "Relatório de Faturamento Marca", "Faturamento", "Marca", 1)
    End Sub

    ''' <summary>
    ''' Margin billing report. The field frm_Rel_Faturamento_Margem is separate from the two
    ''' Vendedor fields below, even though one of those handlers is named Margem_Vendedor.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Margem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Margem.Click
        frm_Rel_Faturamento_Margem = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Margem, "frm_Rel_Faturamento_Margem", "Relatório de Faturamento Margem", "Faturamento", "Margem", 1)
    End Sub

    ''' <summary>
    ''' Customer billing report; Cliente appears in the field, the name string, the title and the
    ''' variant label.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Cliente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Cliente.Click
        frm_Rel_Faturamento_Cliente = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cliente, "frm_Rel_Faturamento_Cliente", "Relatório de Faturamento Cliente", "Faturamento", "Cliente", 1)
    End Sub

    ''' <summary>
    ''' City billing report, following the same five-argument shape.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Cidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Cidade.Click
        frm_Rel_Faturamento_Cidade = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cidade, "frm_Rel_Faturamento_Cidade", "Relatório de Faturamento Cidade", "Faturamento", "Cidade", 1)
    End Sub

    ''' <summary>
    ''' Document-level billing report. The item-level report below uses its own field, so opening
    ''' one does not replace the object stored for the other.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Documento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Documento.Click
        frm_Rel_Faturamento_Documento = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Documento, "frm_Rel_Faturamento_Documento", "Relatório de Faturamento Documento", "Faturamento", "Documento", 1)
    End Sub

    ''' <summary>
    ''' The item-level variant is "Documento Item", with a space in the labels and an underscore in
    ''' the field and menu names.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Documento_Item_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Documento_Item.Click
        frm_Rel_Faturamento_Documento_Item = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Documento_Item, "frm_Rel_Faturamento_Documento_Item", "Relatório de Faturamento Documento Item", "Faturamento", "Documento Item", 1)
    End Sub

    ''' <summary>
    ''' The menu item is named Forma_Pagamento, but the field and name string read
    ''' Forma_de_Pagamento. The labels use "Forma de Pagamento" with spaces.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento.Click
        frm_Rel_Faturamento_Forma_de_Pagamento = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Forma_de_Pagamento, "frm_Rel_Faturamento_Forma_de_Pagamento", "Relatório de Faturamento Forma de Pagamento", "Faturamento", "Forma de Pagamento", 1)
    End Sub

    ''' <summary>
    ''' Portfolio billing report, in the standard billing shape.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Carteira.Click
        frm_Rel_Faturamento_Carteira = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Carteira, "frm_Rel_Faturamento_Carteira", "Relatório de Faturamento Carteira", "Faturamento", "Carteira", 1)
    End Sub

    ''' <summary>
    ''' Starts three CFOP reports: CFOP alone, CFOP - Produto and CFOP - SubGrupo. Each has its own
    ''' field, so all three objects can be held at once.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_CFOP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_CFOP.Click
        frm_Rel_Faturamento_CFOP = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_CFOP, "frm_Rel_Faturamento_CFOP", "Relatório de Faturamento CFOP", "Faturamento", "CFOP", 1)
    End Sub

    ''' <summary>
    ''' Variant label "CFOP - Produto" keeps the " - " separator, and the title repeats it as
    ''' "Relatório de Faturamento CFOP - Produto".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_CFOP_Produto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_CFOP_Produto.Click
        frm_Rel_Faturamento_CFOP_Produto = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_CFOP_Produto, "frm_Rel_Faturamento_CFOP_Produto", "Relatório de Faturamento CFOP - Produto", "Faturamento", "CFOP - Produto", 1)
    End Sub

    ''' <summary>
    ''' SubGrupo counterpart of the CFOP product report; "SubGrupo" has no hyphen here.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_CFOP_SubGrupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_CFOP_SubGrupo.Click
        frm_Rel_Faturamento_CFOP_SubGrupo = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_CFOP_SubGrupo, "frm_Rel_Faturamento_CFOP_SubGrupo", "Relatório de Faturamento CFOP - SubGrupo", "Faturamento", "CFOP - SubGrupo", 1)
    End Sub

    ''' <summary>
    ''' Salesperson billing report. Two more salesperson reports follow, each with its own field.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Vendedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Vendedor.Click
        frm_Rel_Faturamento_Vendedor = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Vendedor, "frm_Rel_Faturamento_Vendedor", "Relatório de Faturamento Vendedor", "Faturamento", "Vendedor", 1)
    End Sub

    ''' <summary>
    ''' The menu item is named Margem_Vendedor, but the code stores the form in
    ''' frm_Rel_Faturamento_Vendedor_Dois and labels it "Vendedor 2". Nothing in this call refers to
    ''' margin, so the field and strings decide what CentraMDIFilho_Relatorio receives.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Margem_Vendedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Margem_Vendedor.Click
        frm_Rel_Faturamento_Vendedor_Dois = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Vendedor_Dois, "frm_Rel_Faturamento_Vendedor_Dois", "Relatório de Faturamento Vendedor 2", "Faturamento", "Vendedor 2", 1)
    End Sub

    ''' <summary>
    ''' The menu name ends in Comissao_Desconto, while the field and name string end in the plural
    ''' Comissao_Descontos. The labels read "Vendedor - Comissão Descontos", with accents that the
    ''' identifiers lack.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Vendedor_Comissao_Desconto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Vendedor_Comissao_Desconto.Click
        frm_Rel_Faturamento_Vendedor_Comissao_Descontos = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Vendedor_Comissao_Descontos, "frm_Rel_Faturamento_Vendedor_Comissao_Descontos", "Relatório de Faturamento Vendedor - Comissão Descontos", "Faturamento", "Vendedor - Comissão Descontos", 1)
    End Sub

    ''' <summary>
    ''' Group billing report in the standard shape.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Grupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Grupo.Click
        frm_Rel_Faturamento_Grupo = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Grupo, "frm_Rel_Faturamento_Grupo", "Relatório de Faturamento Grupo", "Faturamento", "Grupo", 1)
    End Sub

    ''' <summary>
    ''' Subgroup billing report in the standard shape, with "SubGrupo" unhyphenated.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_SubGrupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_SubGrupo.Click
        frm_Rel_Faturamento_SubGrupo = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_SubGrupo, "frm_Rel_Faturamento_SubGrupo", "Relatório de Faturamento SubGrupo", "Faturamento", "SubGrupo", 1)
    End Sub

    ''' <summary>
    ''' The menu item says Estado, but the field, name string and labels use UF_Estado and
    ''' "UF/Estado". The slash appears only in the strings, since it cannot appear in an identifier.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Estado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Estado.Click
        frm_Rel_Faturamento_UF_Estado = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_UF_Estado, "frm_Rel_Faturamento_UF_Estado", "Relatório de Faturamento UF/Estado", "Faturamento", "UF/Estado", 1)
    End Sub

    ''' <summary>
    ''' Per-product state report. Its field adds "_por_Produto" and its variant "por Produto",
    ''' following the UF_Estado naming, not the menu name.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Estado_Produto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Estado_Produto.Click
        frm_Rel_Faturamento_UF_Estado_por_Produto = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_UF_Estado_por_Produto, "frm_Rel_Faturamento_UF_Estado_por_Produto", "Relatório de Faturamento UF/Estado por Produto", "Faturamento", "UF/Estado por Produto", 1)
    End Sub

    ''' <summary>
    ''' Region report; "Região" is accented in the title and variant but not in the identifiers.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Regiao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Regiao.Click
        frm_Rel_Faturamento_Regiao = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Regiao, "frm_Rel_Faturamento_Regiao", "Relatório de Faturamento Região", "Faturamento", "Região", 1)
    End Sub

    ''' <summary>
    ''' Vehicle report, again with the accent ("Veículo") only in the strings.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Veiculo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Veiculo.Click
        frm_Rel_Faturamento_Veiculo = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Veiculo, "frm_Rel_Faturamento_Veiculo", "Relatório de Faturamento Veículo", "Faturamento", "Veículo", 1)
    End Sub

    ''' <summary>
    ''' Highest-price and lowest-price reports come as a pair with separate fields, Maior_Preco and
    ''' Menor_Preco, and labels "Maior Preço" and "Menor Preço".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Maior_Preco_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Maior_Preco.Click
        frm_Rel_Faturamento_Maior_Preco = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Maior_Preco, "frm_Rel_Faturamento_Maior_Preco", "Relatório de Faturamento Maior Preço", "Faturamento", "Maior Preço", 1)
    End Sub

    ''' <summary>
    ''' Lowest-price report, mirroring the handler above.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Menor_Preco_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Menor_Preco.Click
        frm_Rel_Faturamento_Menor_Preco = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Menor_Preco, "frm_Rel_Faturamento_Menor_Preco", "Relatório de Faturamento Menor Preço", "Faturamento", "Menor Preço", 1)
    End Sub

    ''' <summary>
    ''' Visits report in the standard billing shape.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Visitas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Visitas.Click
        frm_Rel_Faturamento_Visitas = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Visitas, "frm_Rel_Faturamento_Visitas", "Relatório de Faturamento Visitas", "Faturamento", "Visitas", 1)
    End Sub

    ''' <summary>
    ''' Weight report, the last handler of the plain billing group.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Peso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Peso.Click
        frm_Rel_Faturamento_Peso = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Peso, "frm_Rel_Faturamento_Peso", "Relatório de Faturamento Peso", "Faturamento", "Peso", 1)
    End Sub

#Region "Menu Cupom Fiscal"

    ''' <summary>
    ''' Coupon handlers mirror the billing ones. They use the same class frm_Rel_Faturamento and the
    ''' same integer 1, but put Cupom_Fiscal in the field and "Cupom Fiscal" as the family label.
    ''' Example: the Produto coupon report uses frm_Rel_Faturamento_Cupom_Fiscal_Produto and title
    ''' "Relatório de Cupom Fiscal Produto". Opening it leaves frm_Rel_Faturamento_Produto
    ''' untouched.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Produto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Produto.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Produto = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Produto, "frm_Rel_Faturamento_Cupom_Fiscal_Produto", "Relatório de Cupom Fiscal Produto", "Cupom Fiscal", "Produto", 1)
    End Sub

    ''' <summary>
    ''' Coupon margin report. Its field is frm_Rel_Faturamento_Cupom_Fiscal_Margem, and only the
    ''' family label and the Cupom_Fiscal part of the field separate it from the billing margin
    ''' report.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Margem = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Margem, "frm_Rel_Faturamento_Cupom_Fiscal_Margem", "Relatório de Cupom Fiscal Margem", "Cupom Fiscal", "Margem", 1)
    End Sub

    ''' <summary>
    ''' Coupon customer report in the coupon shape.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Cliente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Cliente.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Cliente = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Cliente, "frm_Rel_Faturamento_Cupom_Fiscal_Cliente", "Relatório de Cupom Fiscal Cliente", "Cupom Fiscal", "Cliente", 1)
    End Sub

    ''' <summary>
    ''' Coupon city report in the coupon shape.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Cidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Cidade.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Cidade = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Cidade, "frm_Rel_Faturamento_Cupom_Fiscal_Cidade", "Relatório de Cupom Fiscal Cidade", "Cupom Fiscal", "Cidade", 1)
    End Sub

    ''' <summary>
    ''' Coupon document report; the item-level one below keeps its own field.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Documento = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Documento, "frm_Rel_Faturamento_Cupom_Fiscal_Documento", "Relatório de Cupom Fiscal Documento", "Cupom Fiscal", "Documento", 1)
    End Sub

    ''' <summary>
    ''' Coupon item-level report, with variant "Documento Item".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento_Item_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento_Item.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Documento_Item = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Documento_Item, "frm_Rel_Faturamento_Cupom_Fiscal_Documento_Item", "Relatório de Cupom Fiscal Documento Item", "Cupom Fiscal", "Documento Item", 1)
    End Sub

    ''' <summary>
    ''' As in the billing group, the menu says Forma_Pagamento while the field and name string say
    ''' Forma_de_Pagamento.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Forma_de_Pagamento = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Forma_de_Pagamento, "frm_Rel_Faturamento_Cupom_Fiscal_Forma_de_Pagamento", "Relatório de Cupom Fiscal Forma de Pagamento", "Cupom Fiscal", "Forma de Pagamento", 1)
    End Sub

    ''' <summary>
    ''' Coupon portfolio report in the coupon shape.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Carteira = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Carteira, "frm_Rel_Faturamento_Cupom_Fiscal_Carteira", "Relatório de Cupom Fiscal Carteira", "Cupom Fiscal", "Carteira", 1)
    End Sub

    ''' <summary>
    ''' Starts three coupon CFOP reports, matching the three billing CFOP handlers variant for
    ''' variant.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP.Click
        frm_Rel_Faturamento_Cupom_Fiscal_CFOP = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_CFOP, "frm_Rel_Faturamento_Cupom_Fiscal_CFOP", "Relatório de Cupom Fiscal CFOP", "Cupom Fiscal", "CFOP", 1)
    End Sub

    ''' <summary>
    ''' Coupon CFOP - Produto; the variant label keeps the " - " separator.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_Produto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_Produto.Click
        frm_Rel_Faturamento_Cupom_Fiscal_CFOP_Produto = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_CFOP_Produto, "frm_Rel_Faturamento_Cupom_Fiscal_CFOP_Produto", "Relatório de Cupom Fiscal CFOP - Produto", "Cupom Fiscal", "CFOP - Produto", 1)
    End Sub

    ''' <summary>
    ''' Coupon CFOP - SubGrupo, completing the CFOP trio.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_SubGrupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_SubGrupo.Click
        frm_Rel_Faturamento_Cupom_Fiscal_CFOP_SubGrupo = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_CFOP_SubGrupo, "frm_Rel_Faturamento_Cupom_Fiscal_CFOP_SubGrupo", "Relatório de Cupom Fiscal CFOP - SubGrupo", "Cupom Fiscal", "CFOP - SubGrupo", 1)
    End Sub

    ''' <summary>
    ''' Coupon salesperson report. The next two handlers are its "Vendedor 2" and
    ''' commission-discount variants.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Vendedor = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Vendedor, "frm_Rel_Faturamento_Cupom_Fiscal_Vendedor", "Relatório de Cupom Fiscal Vendedor", "Cupom Fiscal", "Vendedor", 1)
    End Sub

    ''' <summary>
    ''' As with billing, the Margem_Vendedor menu item fills the Vendedor_Dois field and passes
    ''' "Vendedor 2" as its variant.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem_Vendedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem_Vendedor.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Vendedor_Dois = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Vendedor_Dois, "frm_Rel_Faturamento_Cupom_Fiscal_Vendedor_Dois", "Relatório de Cupom Fiscal Vendedor 2", "Cupom Fiscal", "Vendedor 2", 1)
    End Sub

    ''' <summary>
    ''' The menu name is shortened to Comissao_Desc, while the field ends in Comissao_Descontos and
    ''' the variant reads "Vendedor - Comissão Descontos".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor_Comissao_Desc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor_Comissao_Desc.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Vendedor_Comissao_Descontos = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Vendedor_Comissao_Descontos, "frm_Rel_Faturamento_Cupom_Fiscal_Vendedor_Comissao_Descontos", "Relatório de Cupom Fiscal Vendedor - Comissão Descontos", "Cupom Fiscal", "Vendedor - Comissão Descontos", 1)
    End Sub

    ''' <summary>
    ''' Filial (branch) appears only in the coupon group; no billing handler above passes a "Filial"
    ''' variant.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Filial.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Filial = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Filial, "frm_Rel_Faturamento_Cupom_Fiscal_Filial", "Relatório de Cupom Fiscal Filial", "Cupom Fiscal", "Filial", 1)
    End Sub

    ''' <summary>
    ''' Coupon group report in the coupon shape.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Grupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Grupo.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Grupo = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Grupo, "frm_Rel_Faturamento_Cupom_Fiscal_Grupo", "Relatório de Cupom Fiscal Grupo", "Cupom Fiscal", "Grupo", 1)
    End Sub

    ''' <summary>
    ''' Coupon subgroup report, with "SubGrupo" unhyphenated.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_SubGrupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_SubGrupo.Click
        frm_Rel_Faturamento_Cupom_Fiscal_SubGrupo = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_SubGrupo, "frm_Rel_Faturamento_Cupom_Fiscal_SubGrupo", "Relatório de Cupom Fiscal SubGrupo", "Cupom Fiscal", "SubGrupo", 1)
    End Sub

    ''' <summary>
    ''' As in billing, the Estado menu item uses the UF_Estado field and the "UF/Estado" label.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado.Click
        frm_Rel_Faturamento_Cupom_Fiscal_UF_Estado = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_UF_Estado, "frm_Rel_Faturamento_Cupom_Fiscal_UF_Estado", "Relatório de Cupom Fiscal UF/Estado", "Cupom Fiscal", "UF/Estado", 1)
    End Sub

    ''' <summary>
    ''' Per-product coupon state report. Its field ends in UF_Estado_por_Produto, the longest name
    ''' string passed here, and it must still match the field exactly.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado_Produto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado_Produto.Click
        frm_Rel_Faturamento_Cupom_Fiscal_UF_Estado_por_Produto = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_UF_Estado_por_Produto, "frm_Rel_Faturamento_Cupom_Fiscal_UF_Estado_por_Produto", "Relatório de Cupom Fiscal UF/Estado por Produto", "Cupom Fiscal", "UF/Estado por Produto", 1)
    End Sub

    ''' <summary>
    ''' Coupon region report, accented "Região" only in the strings.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Regiao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Regiao.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Regiao = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Regiao, "frm_Rel_Faturamento_Cupom_Fiscal_Regiao", "Relatório de Cupom Fiscal Região", "Cupom Fiscal", "Região", 1)
    End Sub

    ''' <summary>
    ''' Coupon vehicle report, accented "Veículo" only in the strings.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Veiculo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Veiculo.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Veiculo = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Veiculo, "frm_Rel_Faturamento_Cupom_Fiscal_Veiculo", "Relatório de Cupom Fiscal Veículo", "Cupom Fiscal", "Veículo", 1)
    End Sub

    ''' <summary>
    ''' In this group the lowest-price handler comes before the highest-price one. Order in the
    ''' source has no effect, because each Sub is reached only through its own Handles clause.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Menor_Preco_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Menor_Preco.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Menor_Preco = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Menor_Preco, "frm_Rel_Faturamento_Cupom_Fiscal_Menor_Preco", "Relatório de Cupom Fiscal Menor Preço", "Cupom Fiscal", "Menor Preço", 1)
    End Sub

    ''' <summary>
    ''' Coupon highest-price report, the pair of the handler above.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Maior_Preco_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Maior_Preco.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Maior_Preco = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Maior_Preco, "frm_Rel_Faturamento_Cupom_Fiscal_Maior_Preco", "Relatório de Cupom Fiscal Maior Preço", "Cupom Fiscal", "Maior Preço", 1)
    End Sub

    ''' <summary>
    ''' Coupon visits report in the coupon shape.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Visitas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Visitas.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Visitas = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Visitas, "frm_Rel_Faturamento_Cupom_Fiscal_Visitas", "Relatório de Cupom Fiscal Visitas", "Cupom Fiscal", "Visitas", 1)
    End Sub

    ''' <summary>
    ''' Coupon weight report, the last one that uses the "Cupom Fiscal" family label.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Peso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Peso.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Peso = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Peso, "frm_Rel_Faturamento_Cupom_Fiscal_Peso", "Relatório de Cupom Fiscal Peso", "Cupom Fiscal", "Peso", 1)
    End Sub

    ''' <summary>
    ''' The commission report sits in the Cupom Fiscal region, but no name or label here mentions
    ''' Cupom Fiscal. Its family label is "Comissões" and its variant is "Faturamento", the reverse
    ''' of the billing reports, and its title "Relatório de Comissões por Faturamento" does not
    ''' follow the "Relatório de family variant" shape.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Comissao_Faturamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Comissao_Faturamento.Click
        frm_Rel_Faturamento_Comissoes_Faturamento = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Comissoes_Faturamento, "frm_Rel_Faturamento_Comissoes_Faturamento", "Relatório de Comissões por Faturamento", "Comissões", "Faturamento", 1)
    End Sub

#End Region

End Class
