' Wires the main form's menu items and toolbar buttons to the child windows they open. Report
' entries create a new frm_Rel_Financeiro, frm_Rel_Materiais or frm_Rel_Fiscal and store it in a
' shared field named after the report. They then pass that field to CentraMDIFilho_Relatorio with
' five further arguments: the field name as text, a title, a group caption, an item caption and an
' integer. Non-report entries pass an existing form reference and an integer to CentraMDIFilho
' without creating anything. The integer follows the menu area: 2 for Financeiro, 3 for Estoque
' reports, 6 for the fiscal extract, 0 for NFSe and the price table register, 3 for price table
' maintenance, and 5 for Serasa. The certificate entry either defers to the central certificate
' service or looks up a certificate name through an nfse object built from session state held on
' this form.
Imports jalneMex

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every report handler here takes the same two steps: assign a new report form to the field,
    ''' then pass that same field to CentraMDIFilho_Relatorio. The order matters because the call
    ''' reads the field's current value. With the steps swapped, it would receive the previous
    ''' instance, or Nothing on the first click. A second click replaces the field's reference with
    ''' another new instance.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Projecoes_DataDeVencimento_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Projecoes_DataDeVencimento.Click
        ' The instance is created with no arguments, exactly as for every other Projeções report.
        ' The name string and the captions passed next are the only things that tell this report
        ' apart from its siblings. When renaming the field, keep the string in step with it.
        frm_Rel_Financeiro_Projecoes_DtVencimento = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Projecoes_DtVencimento, "frm_Rel_Financeiro_Projecoes_DtVencimento", "Relatório de Projeções Data de Vencimento", "Projeções", "Data de Vencimento", 2)
    End Sub

    ''' <summary>
    ''' Same class, group caption "Projeções" and integer 2 as the due-date entry; only the field,
    ''' name string, title and item caption "Entidade" change.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Projecoes_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Projecoes_Entidade.Click
        frm_Rel_Financeiro_Projecoes_Entidade = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Projecoes_Entidade, "frm_Rel_Financeiro_Projecoes_Entidade", "Relatório de Projeções Entidade", "Projeções", "Entidade", 2)
    End Sub

    ''' <summary>
    ''' Third Projeções variant, with item caption "Vendedor". It has its own field, so opening it
    ''' does not overwrite the reference held for the other two.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Projecoes_Vendedor_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Projecoes_Vendedor.Click
        frm_Rel_Financeiro_Projecoes_Vendedor = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Projecoes_Vendedor, "frm_Rel_Financeiro_Projecoes_Vendedor", "Relatório de Projeções Vendedor", "Projeções", "Vendedor", 2)
    End Sub

    ''' <summary>
    ''' Starts the Cheques Emitidos group. Three entries, by launch date, by entity and by good-for
    ''' date, share the group caption "Cheques Emitidos" and the integer 2.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeLancamento_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeLancamento.Click
        frm_Rel_Financeiro_Cheques_Emitidos_Data_de_Lancamento = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Cheques_Emitidos_Data_de_Lancamento, "frm_Rel_Financeiro_Cheques_Emitidos_Data_de_Lancamento", "Relatório de Cheques Emitidos Data de Lançamento", "Cheques Emitidos", "Data de Lançamento", 2)
    End Sub

    ''' <summary>
    ''' The title is passed exactly as written here. Only the item caption "Entidade" and the field
    ''' distinguish this entry from the launch-date one.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ChequesEmitidos_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ChequesEmitidos_Entidade.Click
        frm_Rel_Financeiro_Cheques_Emitidos_Entidade = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Cheques_Emitidos_Entidade, "frm_Rel_Financeiro_Cheques_Emitidos_Entidade", "Relatório de Emitidos Entidade", "Cheques Emitidos", "Entidade", 2)
    End Sub

    ''' <summary>
    ''' The good-for date variant uses the field and name string ending in Data_Bom_Para and the
    ''' item caption "Data Bom Para".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeBomPara_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeBomPara.Click
        frm_Rel_Financeiro_Cheques_Emitidos_Data_Bom_Para = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Cheques_Emitidos_Data_Bom_Para, "frm_Rel_Financeiro_Cheques_Emitidos_Data_Bom_Para", "Relatório de Emitidos Data Bom Para", "Cheques Emitidos", "Data Bom Para", 2)
    End Sub

    ''' <summary>
    ''' Starts the Cheques Recebidos group. Its four entries mirror the Emitidos ones, plus a
    ''' movement variant, all under the group caption "Cheques Recebidos".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ChequesRecebidos_DataDeLancamento_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ChequesRecebidos_DataDeLancamento.Click
        frm_Rel_Financeiro_Cheques_Recebidos_Data_de_Lancamento = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Cheques_Recebidos_Data_de_Lancamento, "frm_Rel_Financeiro_Cheques_Recebidos_Data_de_Lancamento", "Relatório de Cheques Recebidos Data de Lançamento", "Cheques Recebidos", "Data de Lançamento", 2)
    End Sub

    ''' <summary>
    ''' Entity variant of the received-cheques report, again a new frm_Rel_Financeiro with integer
    ''' 2.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ChequesRecebidos_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ChequesRecebidos_Entidade.Click
        frm_Rel_Financeiro_Cheques_Recebidos_Entidade = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Cheques_Recebidos_Entidade, "frm_Rel_Financeiro_Cheques_Recebidos_Entidade", "Relatório de Cheques Recebidos Entidade", "Cheques Recebidos", "Entidade", 2)
    End Sub

    ''' <summary>
    ''' The handler name ends in Data, but the field, name string and item caption it uses all say
    ''' Data Bom Para.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ChequesRecebidos_Data_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ChequesRecebidos_Data.Click
        frm_Rel_Financeiro_Cheques_Recebidos_Data_Bom_Para = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Cheques_Recebidos_Data_Bom_Para, "frm_Rel_Financeiro_Cheques_Recebidos_Data_Bom_Para", "Relatório de Cheques Recebidos Data Bom Para", "Cheques Recebidos", "Data Bom Para", 2)
    End Sub

    ''' <summary>
    ''' The movement variant keeps a separate field, ..._Data_Bom_Para_Movimentacao, so opening it
    ''' does not overwrite the plain Data Bom Para reference. Its item caption is shortened to "Data
    ''' Bom Para - Mov.".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ChequesRecebidos_Data_Movimentacao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ChequesRecebidos_Data_Movimentacao.Click
        frm_Rel_Financeiro_Cheques_Recebidos_Data_Bom_Para_Movimentacao = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Cheques_Recebidos_Data_Bom_Para_Movimentacao, "frm_Rel_Financeiro_Cheques_Recebidos_Data_Bom_Para_Movimentacao", "Relatório de Cheques Recebidos Data Bom Para - Movimentação", "Cheques Recebidos", "Data Bom Para - Mov.", 2)
    End Sub

    ''' <summary>
    ''' Its own group caption "Balancete Gerencial" with the item "Empresa". The field and name
    ''' string are used exactly as spelled, and must match each other if either is renamed. Integer
    ''' 2 as for the other Financeiro reports.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_BalanceteGerencialEmpresa_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_BalanceteGerencialEmpresa.Click
        frm_Rel_Financeiro_Balancete_Gerencial_Emmpresa = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Balancete_Gerencial_Emmpresa, "frm_Rel_Financeiro_Balancete_Gerencial_Emmpresa", "Balancente Gerencial Empresa", "Balancete Gerencial", "Empresa", 2)
    End Sub

    ''' <summary>
    ''' From here the Estoque reports switch to frm_Rel_Materiais and pass 3 instead of 2. The
    ''' Cadastros group (Material, Ficha Técnica, Preços de Venda and later Material - Fornecedor)
    ''' shares the group caption "Cadastros".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Cadastros_Material_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Cadastros_Material.Click
        frm_Rel_Materiais_Cadastros_Material = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Cadastros_Material, "frm_Rel_Materiais_Cadastros_Material", "Relatório de Cadastro de Materiais", "Cadastros", "Material", 3)
    End Sub

    Private Sub mnu_Estoque_Relatorios_Cadastros_FichaTecnica_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Cadastros_FichaTecnica.Click
        frm_Rel_Materiais_Cadastros_Ficha_Tecnica = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Cadastros_Ficha_Tecnica, "frm_Rel_Materiais_Cadastros_Ficha_Tecnica", "Relatório de Ficha Técnica", "Cadastros", "Ficha Técnica", 3)
    End Sub

    ''' <summary>
    ''' Prices-of-sale register report, item caption "Preços de Venda", same class and integer as
    ''' the other Cadastros entries.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Cadastros_PrecosDeVenda_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Cadastros_PrecosDeVenda.Click
        frm_Rel_Materiais_Cadastros_Precos_Venda = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Cadastros_Precos_Venda, "frm_Rel_Materiais_Cadastros_Precos_Venda", "Relatório de Preços de Venda", "Cadastros", "Preços de Venda", 3)
    End Sub

    ''' <summary>
    ''' Estoque Geral group: Empresa, Grupo, SubGrupo and Lista de Preço, each with its own field
    ''' and the group caption "Estoque Geral".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueGeral_Empresa_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueGeral_Empresa.Click
        frm_Rel_Materiais_Estoque_Geral_Empresa = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Geral_Empresa, "frm_Rel_Materiais_Estoque_Geral_Empresa", "Relatório de Estoque Geral Empresa", "Estoque Geral", "Empresa", 3)
    End Sub

    Private Sub mnu_Estoque_Relatorios_EstoqueGeral_Grupo_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueGeral_Grupo.Click
        frm_Rel_Materiais_Estoque_Geral_Grupo = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Geral_Grupo, "frm_Rel_Materiais_Estoque_Geral_Grupo", "Relatório de Estoque Geral Grupo", "Estoque Geral", "Grupo", 3)
    End Sub

    Private Sub mnu_Estoque_Relatorios_EstoqueGeral_SubGrupo_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueGeral_SubGrupo.Click
        frm_Rel_Materiais_Estoque_Geral_SubGrupo = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Geral_SubGrupo, "frm_Rel_Materiais_Estoque_Geral_SubGrupo", "Relatório de Estoque Geral SubGrupo", "Estoque Geral", "SubGrupo", 3)
    End Sub

    ''' <summary>
    ''' The title says "Lista de Preços" while the item caption says "Lista de Preço". Both strings
    ''' are passed unchanged.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueGeral_ListaDePreco_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueGeral_ListaDePreco.Click
        frm_Rel_Materiais_Estoque_Geral_Lista_Preco = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Geral_Lista_Preco, "frm_Rel_Materiais_Estoque_Geral_Lista_Preco", "Relatório de Estoque Geral Lista de Preços", "Estoque Geral", "Lista de Preço", 3)
    End Sub

    ''' <summary>
    ''' Estoque Movimentação group. Product, company, group, subgroup, entity, entity layout 2,
    ''' movement book and lot entries all use the group caption "Estoque Movimentação".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_Produto_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_Produto.Click
        frm_Rel_Materiais_Estoque_Movimentacao_Produto = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_Produto, "frm_Rel_Materiais_Estoque_Movimentacao_Produto", "Relatório de Estoque Movimentação Produto", "Estoque Movimentação", "Produto", 3)
    End Sub

    ''' <summary>
    ''' This menu item sits under EstoqueMovimentacao, but its field, name string and group caption
    ''' "Estoque Sem Movimentação" differ from the rest of that group.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_Sem_Movimento_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_Sem_Movimento.Click
        frm_Rel_Materiais_Estoque_Sem_Movimentacao_Produto = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Sem_Movimentacao_Produto, "frm_Rel_Materiais_Estoque_Sem_Movimentacao_Produto", "Relatório de Estoque Sem Movimentação - Produto", "Estoque Sem Movimentação", "Produto", 3)
    End Sub

    ''' <summary>
    ''' Company variant of stock movement, with the same class and integer 3 as its siblings.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_Empresa_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_Empresa.Click
        frm_Rel_Materiais_Estoque_Movimentacao_Empresa = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_Empresa, "frm_Rel_Materiais_Estoque_Movimentacao_Empresa", "Relatório de Estoque Movimentação Empresa", "Estoque Movimentação", "Empresa", 3)
    End Sub

    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_Grupo_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_Grupo.Click
        frm_Rel_Materiais_Estoque_Movimentacao_Grupo = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_Grupo, "frm_Rel_Materiais_Estoque_Movimentacao_Grupo", "Relatório de Estoque Movimentação Grupo", "Estoque Movimentação", "Grupo", 3)
    End Sub

    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_SubGrupo_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_SubGrupo.Click
        frm_Rel_Materiais_Estoque_Movimentacao_SubGrupo = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_SubGrupo, "frm_Rel_Materiais_Estoque_Movimentacao_SubGrupo", "Relatório de Estoque Movimentação SubGrupo", "Estoque Movimentação", "SubGrupo", 3)
    End Sub

    ''' <summary>
    ''' The plain entity variant. Its field is separate from the layout 2 entry that follows, so
    ''' both references can be held at once.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade.Click
        frm_Rel_Materiais_Estoque_Movimentacao_Entidade = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_Entidade, "frm_Rel_Materiais_Estoque_Movimentacao_Entidade", "Relatório de Estoque Movimentação Entidade", "Estoque Movimentação", "Entidade", 3)
    End Sub

    ''' <summary>
    ''' Layout 2 keeps its own field ..._Entidade_Layout_2 and the item caption "Entidades - Layout
    ''' 2". The name string passed is written ..._Entidade_Layout2, so the field and the string are
    ''' not spelled alike.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade_Layout2_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade_Layout2.Click
        frm_Rel_Materiais_Estoque_Movimentacao_Entidade_Layout_2 = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_Entidade_Layout_2, "frm_Rel_Materiais_Estoque_Movimentacao_Entidade_Layout2", "Relatório de Estoque Movimentação Entidade - Layout 2", "Estoque Movimentação", "Entidades - Layout 2", 3)
    End Sub

    ''' <summary>
    ''' Movement book under the Estoque Movimentação group. It is distinct from the two LMP entries
    ''' further down, which use the group caption "Livro de Movimentação de Produtos - LMP".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_LivroDeMovimentacao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_LivroDeMovimentacao.Click
        frm_Rel_Materiais_Estoque_Movimentacao_Livro_Movimentacao = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_Livro_Movimentacao, "frm_Rel_Materiais_Estoque_Movimentacao_Livro_Movimentacao", "Relatório de Estoque Movimentação - Livro de Movimentação", "Estoque Movimentação", "Livro de Movimentação", 3)
    End Sub

    ''' <summary>
    ''' Lot variant. The title says "Lotes" while the item caption says "Lote".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_Lote_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_Lote.Click
        frm_Rel_Materiais_Estoque_Movimentacao_Lote = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_Lote, "frm_Rel_Materiais_Estoque_Movimentacao_Lote", "Relatório de Estoque Movimentação Lotes", "Estoque Movimentação", "Lote", 3)
    End Sub

    ''' <summary>
    ''' Inventário group: Empresa, Grupo, SubGrupo and Marca, each a new frm_Rel_Materiais with
    ''' integer 3.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Inventario_Empresa_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Inventario_Empresa.Click
        frm_Rel_Materiais_Inventario_Empresa = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Inventario_Empresa, "frm_Rel_Materiais_Inventario_Empresa", "Relatório de Inventário Empresa", "Inventário", "Empresa", 3)
    End Sub

    Private Sub mnu_Estoque_Relatorios_Inventario_Grupo_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Inventario_Grupo.Click
        frm_Rel_Materiais_Inventario_Grupo = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Inventario_Grupo, "frm_Rel_Materiais_Inventario_Grupo", "Relatório de Inventário Grupo", "Inventário", "Grupo", 3)
    End Sub

    Private Sub mnu_Estoque_Relatorios_Inventario_SubGrupo_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Inventario_SubGrupo.Click
        frm_Rel_Materiais_Inventario_SubGrupo = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Inventario_SubGrupo, "frm_Rel_Materiais_Inventario_SubGrupo", "Relatório de Inventário SubGrupo", "Inventário", "SubGrupo", 3)
    End Sub

    ''' <summary>
    ''' Brand variant, with the item caption "Marca".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Inventario_Marca_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Inventario_Marca.Click
        frm_Rel_Materiais_Inventario_Marca = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Inventario_Marca, "frm_Rel_Materiais_Inventario_Marca", "Relatório de Inventário Marca", "Inventário", "Marca", 3)
    End Sub

    ''' <summary>
    ''' Controle de Entrega group with two entries, Extrato and Saldos.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_ControleDeEntrega_Extrato_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_ControleDeEntrega_Extrato.Click
        frm_Rel_Materiais_Controle_Entrega_Extrato = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Controle_Entrega_Extrato, "frm_Rel_Materiais_Controle_Entrega_Extrato", "Relatório de Controle de Entrega Extrato", "Controle de Entrega", "Extrato", 3)
    End Sub

    ''' <summary>
    ''' Balances variant of delivery control, with the item caption "Saldos".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_ControleDeEntrega_Saldos_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_ControleDeEntrega_Saldos.Click
        frm_Rel_Materiais_Controle_Entrega_Saldos = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Controle_Entrega_Saldos, "frm_Rel_Materiais_Controle_Entrega_Saldos", "Relatório de Controle de Entrega Saldos", "Controle de Entrega", "Saldos", 3)
    End Sub

    ''' <summary>
    ''' The menu item is named Entidade, but the field, the name string, the title and the item
    ''' caption all say Cliente.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_OrdemDeProducao_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_OrdemDeProducao_Entidade.Click
        frm_Rel_Materiais_Ordem_Producao_Cliente = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Ordem_Producao_Cliente, "frm_Rel_Materiais_Ordem_Producao_Cliente", "Relatório de Ordem de Produção Cliente", "Ordem de Produção", "Cliente", 3)
    End Sub

    ''' <summary>
    ''' Production order by product, group caption "Ordem de Produção".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_OrdemDeProducao_Produto_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_OrdemDeProducao_Produto.Click
        frm_Rel_Materiais_Ordem_Producao_Produto = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Ordem_Producao_Produto, "frm_Rel_Materiais_Ordem_Producao_Produto", "Relatório de Ordem de Produção Produto", "Ordem de Produção", "Produto", 3)
    End Sub

    ''' <summary>
    ''' The entry-date and delivery-date variants differ only in their fields and item captions,
    ''' "Data de Entrada" and "Data de Entrega".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrada_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrada.Click
        frm_Rel_Materiais_Ordem_Producao_Data_Entrada = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Ordem_Producao_Data_Entrada, "frm_Rel_Materiais_Ordem_Producao_Data_Entrada", "Relatório de Ordem de Produção Data de Entrada", "Ordem de Produção", "Data de Entrada", 3)
    End Sub

    ''' <summary>
    ''' Delivery-date production order report, integer 3.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrega_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrega.Click
        frm_Rel_Materiais_Ordem_Producao_Data_Entrega = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Ordem_Producao_Data_Entrega, "frm_Rel_Materiais_Ordem_Producao_Data_Entrega", "Relatório de Ordem de Produção Data de Entrega", "Ordem de Produção", "Data de Entrega", 3)
    End Sub

    ''' <summary>
    ''' The two LMP entries pass titles without the "Relatório de" prefix used elsewhere. The item
    ''' captions are "Entradas" and "Saídas".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_LivroDeMovimentacao_Entradas_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_LivroDeMovimentacao_Entradas.Click
        frm_Rel_Materiais_Livro_Movimentacao_Produtos_LMP_Entradas = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Livro_Movimentacao_Produtos_LMP_Entradas, "frm_Rel_Materiais_Livro_Movimentacao_Produtos_LMP_Entradas", "Livro de Movimentação de Produtos - LMP Entradas", "Livro de Movimentação de Produtos - LMP", "Entradas", 3)
    End Sub

    ''' <summary>
    ''' Outgoing-side LMP report. Its field is separate from the incoming one.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_LivroDeMovimentacao_Saidas_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_LivroDeMovimentacao_Saidas.Click
        frm_Rel_Materiais_Livro_Movimentacao_Produtos_LMP_Saidas = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Livro_Movimentacao_Produtos_LMP_Saidas, "frm_Rel_Materiais_Livro_Movimentacao_Produtos_LMP_Saidas", "Livro de Movimentação de Produtos - LMP Saídas", "Livro de Movimentação de Produtos - LMP", "Saídas", 3)
    End Sub

    ''' <summary>
    ''' Requisições group: Cliente, Produto, Data de Emissão and Vendedor. The Centro de Custo and
    ''' Conta Gerencial entries near the end of the class share the same group caption.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Requisicoes_Cliente_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Requisicoes_Cliente.Click
        frm_Rel_Materiais_Requisicoes_Cliente = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Requisicoes_Cliente, "frm_Rel_Materiais_Requisicoes_Cliente", "Relatório de Requisições Cliente", "Requisições", "Cliente", 3)
    End Sub

    Private Sub mnu_Estoque_Relatorios_Requisicoes_Produto_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Requisicoes_Produto.Click
        frm_Rel_Materiais_Requisicoes_Produto = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Requisicoes_Produto, "frm_Rel_Materiais_Requisicoes_Produto", "Relatório de Requisições Produto", "Requisições", "Produto", 3)
    End Sub

    ''' <summary>
    ''' Issue-date variant of requisitions, item caption "Data de Emissão".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Requisicoes_DataDeEmissao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Requisicoes_DataDeEmissao.Click
        frm_Rel_Materiais_Requisicoes_Data_Emissao = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Requisicoes_Data_Emissao, "frm_Rel_Materiais_Requisicoes_Data_Emissao", "Relatório de Requisições Data de Emissão", "Requisições", "Data de Emissão", 3)
    End Sub

    ''' <summary>
    ''' Salesperson variant of requisitions, integer 3.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Requisicoes_Vendedor_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Requisicoes_Vendedor.Click
        frm_Rel_Materiais_Requisicoes_Vendedor = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Requisicoes_Vendedor, "frm_Rel_Materiais_Requisicoes_Vendedor", "Relatório de Requisições Vendedor", "Requisições", "Vendedor", 3)
    End Sub

    ''' <summary>
    ''' Lots by expiry date, under its own group caption "Lotes". The item caption "Data Vencimento"
    ''' omits the "de" that appears in the title.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Lotes_DataDeVencimento_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Lotes_DataDeVencimento.Click
        frm_Rel_Materiais_Lotes_Data_Vencimento = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Lotes_Data_Vencimento, "frm_Rel_Materiais_Lotes_Data_Vencimento", "Relatório de Lotes Data de Vencimento", "Lotes", "Data Vencimento", 3)
    End Sub

    ''' <summary>
    ''' Materials by supplier, filed under the group caption "Cadastros" alongside the earlier
    ''' register reports even though it sits later in the class.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Cadastros_MaterialFornecedor_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Cadastros_MaterialFornecedor.Click
        frm_Rel_Materiais_Cadastros_Material_Fornecedor = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Cadastros_Material_Fornecedor, "frm_Rel_Materiais_Cadastros_Material_Fornecedor", "Relatório de Cadastro de Materiais por Fornecedor", "Cadastros", "Material - Fornecedor", 3)
    End Sub

    ''' <summary>
    ''' A non-report entry. It passes frm_Financeiro_Cheques_Linhas as it stands, with no New
    ''' beforehand, to CentraMDIFilho along with 2. No name string or captions are passed.
    ''' </summary>
    Private Sub mnu_Financeiro_Cadastros_LinhasDeCheque_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Cadastros_LinhasDeCheque.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Cheques_Linhas, 2)
    End Sub

    ''' <summary>
    ''' The only fiscal report here. It creates a frm_Rel_Fiscal, uses the group caption "Entradas"
    ''' and passes 6, although the menu item belongs to Contabilidade.
    ''' </summary>
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_ExtratoIR_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_ExtratoIR.Click
        frm_Rel_Fiscal_Entradas_Entidade_Extrato_IR = New frm_Rel_Fiscal
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Entidade_Extrato_IR, "frm_Rel_Fiscal_Entradas_Entidade_Extrato_IR", "Relatório Fiscal - Extrato IR", "Entradas", "Extrato IR", 6)
    End Sub

    ''' <summary>
    ''' NFSe configuration window, passed with 0 like the web services entry.
    ''' </summary>
    Private Sub mnu_NFSe_Configuracao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_NFSe_Configuracao.Click
        Call CentraMDIFilho(Me, frm_NFSe_Configuracoes, 0)
    End Sub

    ''' <summary>
    ''' NFSe web services window, opened through CentraMDIFilho with 0.
    ''' </summary>
    Private Sub mnu_NFSe_WebServices_Click(sender As System.Object, e As System.EventArgs) Handles mnu_NFSe_WebServices.Click
        Call CentraMDIFilho(Me, frm_NFSe_WebServices, 0)
    End Sub

    ''' <summary>
    ''' Two exclusive paths. If the central certificate service is in use, defer to it and stop.
    ''' Otherwise resolve a certificate name locally and store it in Variaveis.Ds_Nome_Certificado.
    ''' </summary>
    Private Sub mnu_NFSe_SelecionarCertificado_Click(sender As System.Object, e As System.EventArgs) Handles mnu_NFSe_SelecionarCertificado.Click
        If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() Then
            ' The call's return value, if any, is not kept here. Variaveis.Ds_Nome_Certificado is
            ' left untouched on this path.
            Variaveis.CentralCertificadosServico.ObterCertificadoParaAssinatura()
            ' Exit Sub after the warning means the local lookup below never runs while the central
            ' service reports it is in use.
            MsgBox("Você está utilizando a Central de Certificados!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        ' The Conexao copies session context from this form: the user, period and UF texts from
        ' the status bar, the status label, both database connections, the log database, company,
        ' branch and user codes, the error provider, the menu image list and the menu strip. The
        ' nfse object built from it is not kept; only the result of Busca_Nome_X509 is stored,
        ' replacing any previous name.
        Variaveis.Ds_Nome_Certificado = New nfse(
            New Conexao() With {
                .Ds_Usuario = st_Usuario.Text,
                .Ds_Periodo = st_Periodo.Text,
                .Ds_UF = st_UF.Text,
                .st_Status_Principal = st_Status,
                .Tag_Exportacao = "",
                .frm_Pai_Principal = Me,
                .CnBanco_Principal = ConexaoBd.CnBanco,
                .CnBanco_Log_Principal = ConexaoBd.CnBanco_Log,
                .X_Database_Log_Principal = Variaveis.X_Database_Log,
                .Codigo_Empresa_Principal = Variaveis.Codigo_Empresa,
                .Codigo_Filial_Principal = Variaveis.Codigo_Filial,
                .Codigo_Usuario_Principal = Variaveis.Codigo_Usuario,
                .ErrorProvider_Principal = ErrorProvider,
                .img_Menus_Principal = img_Menus,
                .sta_Menu_Principal = sta_Menu
             }
        ).Busca_Nome_X509()

    End Sub
    ''' <summary>
    ''' Serasa configuration for the branch, passed with 5, the only entry here using that value.
    ''' </summary>
    Private Sub mnu_GerenciadorEmpresa_Configuracao_Serasa_Click(sender As Object, e As EventArgs) Handles mnu_GerenciadorEmpresa_Configuracao_Serasa.Click
        Call CentraMDIFilho(Me, frm_Filial_Configuracoes_Serasa, 5)
    End Sub
    ''' <summary>
    ''' Requisitions by cost centre, group caption "Requisições" like the earlier requisition
    ''' reports.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Requisicoes_CentroDeCusto_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Relatorios_Requisicoes_CentroDeCusto.Click
        frm_Rel_Materiais_Requisicoes_Centro_Custo = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Requisicoes_Centro_Custo, "frm_Rel_Materiais_Requisicoes_Centro_Custo", "Relatório de Requisições por Centro de Custo", "Requisições", "Centro de Custo", 3)
    End Sub

    ''' <summary>
    ''' Requisitions by management account, with its own field and the item caption "Conta
    ''' Gerencial".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Requisicoes_ContaGerencial_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Relatorios_Requisicoes_ContaGerencial.Click
        frm_Rel_Materiais_Requisicoes_Conta_Gerencial = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Requisicoes_Conta_Gerencial, "frm_Rel_Materiais_Requisicoes_Conta_Gerencial", "Relatório de Requisições por Conta Gerencial", "Requisições", "Conta Gerencial", 3)
    End Sub

    ''' <summary>
    ''' The two Modelo2 receivables entries pass 2 and shortened item captions, "Carteira Mod2" and
    ''' "Forma Pagto. Mod2". The full wording stays in the titles.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_CarteiraModelo2_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_CarteiraModelo2.Click
        frm_Rel_Financeiro_Contas_Receber_Carteira_Modelo2 = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Carteira_Modelo2, "frm_Rel_Financeiro_Contas_Receber_Carteira_Modelo2", "Relatório de Contas a Receber Carteira Modelo 2", "Contas a Receber", "Carteira Mod2", 2)
    End Sub

    ''' <summary>
    ''' Payment-method Modelo2 report, group caption "Contas a Receber".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento_Modelo2_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento_Modelo2.Click
        frm_Rel_Financeiro_Contas_Receber_Forma_Pagamento_Modelo2 = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Forma_Pagamento_Modelo2, "frm_Rel_Financeiro_Contas_Receber_Forma_Pagamento_Modelo2", "Relatório de Contas a Receber por Forma de Pagamento Modelo 2", "Contas a Receber", "Forma Pagto. Mod2", 2)
    End Sub

    ''' <summary>
    ''' Handled from toolbar buttons rather than menu items, but through the same CentraMDIFilho
    ''' path with 2 and no new instance.
    ''' </summary>
    Private Sub btn_Transferencias_Click(sender As Object, e As EventArgs) Handles btn_Transferencias.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Conta_Corrente_Transferencias, 2)
    End Sub

    ''' <summary>
    ''' Daily entries window, passed with 2 like the transfers button.
    ''' </summary>
    Private Sub btn_Caixa_Diario_Click(sender As Object, e As EventArgs) Handles btn_Caixa_Diario.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Lancamentos_Diarios, 2)
    End Sub

    ''' <summary>
    ''' Invoice grouping window, passed with 2.
    ''' </summary>
    Private Sub mnu_Financeiro_AgrupamentoDeFatura_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_AgrupamentoDeFatura.Click

        Call CentraMDIFilho(Me, frm_Financeiro_Agrupamento_Fatura, 2)

    End Sub

    ''' <summary>
    ''' Price table register passed with 0. Unlike the maintenance entry, it does not set
    ''' Variaveis.frm_Nome first.
    ''' </summary>
    Private Sub mnu_Estoque_TabelaDePrecos_Cadastro_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_TabelaDePrecos_Cadastro.Click
        Call CentraMDIFilho(Me, frm_Tabela_Precos, 0)
    End Sub

    ''' <summary>
    ''' Price table maintenance passed with 3. A shared value is set before the window is handed
    ''' over.
    ''' </summary>
    Private Sub mnu_Estoque_TabelaDePrecos_ManutencaoDeDados_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_TabelaDePrecos_ManutencaoDeDados.Click
        ' Assigned before the call so the value is already in place when CentraMDIFilho runs. For
        ' a form whose Name is "frm_Principal", it becomes "frm_Principal_Manutencao".
        Variaveis.frm_Nome = Me.Name & "_Manutencao"
        Call CentraMDIFilho(Me, frm_Tabela_Precos_Manutencao, 3)
    End Sub
End Class
