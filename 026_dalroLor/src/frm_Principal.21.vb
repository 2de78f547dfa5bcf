' Opens one report window per menu click on the main form: each handler builds a fresh instance of
' a shared report form class (frm_Rel_Faturamento, frm_Rel_Cadastros or frm_Rel_Financeiro) and
' stores it in a variable named after that report. It then passes that instance to
' CentraMDIFilho_Relatorio together with this form, the variable's name, a window title, a group
' caption, a sub-caption and a numeric code. The handlers set no properties on the new form, so
' the arguments of that call are the only thing that tells one report from another built on the
' same class. Within any one handler the order matters: the variable is filled before the call, so
' the instance passed in is the one the named variable holds.
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pattern reused by every handler below: New gives a blank form, and NameOf turns the
    ''' variable's identifier into the string "frm_Rel_Faturamento_Comissoes_Recebimento" at compile
    ''' time, so renaming the variable keeps the name passed in correct.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Comissao_Recebimento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Comissao_Recebimento.Click
        ' A second click builds another instance and overwrites this variable; nothing in this
        ' handler closes or checks for the form the variable held before.
        frm_Rel_Faturamento_Comissoes_Recebimento = New frm_Rel_Faturamento

        ' Trailing 1 is the code that every Faturamento-menu handler here passes, including those
        ' that open frm_Rel_Cadastros; only the Contas a Receber handler further down passes 2.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Comissoes_Recebimento, NameOf(frm_Rel_Faturamento_Comissoes_Recebimento), "Relatório de Comissões por Recebimento", "Comissões", "Recebimento", 1)
    End Sub

    ''' <summary>
    ''' Document-based cancelled-invoice report; the Motivo Cancelamento handler further down shares
    ''' the "Notas Canceladas" group and differs only in its variable, title and sub-caption.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Notas_Canceladas_Documento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Notas_Canceladas_Documento.Click
        frm_Rel_Faturamento_Canceladas = New frm_Rel_Faturamento

        ' Group "Notas Canceladas" plus sub-caption "Documento" is the pair that separates this
        ' frm_Rel_Faturamento instance from the other reports using the same class.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Canceladas, NameOf(frm_Rel_Faturamento_Canceladas), "Relatório de Notas Canceladas", "Notas Canceladas", "Documento", 1)
    End Sub

    ''' <summary>
    ''' First of the "Gráficos Faturamento" group; the Produto, UF/Estado, SubGrupo, Cidade, Grupo
    ''' and Marca charts all use the same form class and the same group caption.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Graficos_Produto_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Graficos_Produto.Click
        frm_Rel_Faturamento_Graficos_Faturamento_Produto = New frm_Rel_Faturamento

        ' Sub-caption "Produto" is shared with the Mapas and Ordem de Serviço Produto reports, so
        ' the group caption is needed as well to tell them apart.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Graficos_Faturamento_Produto, NameOf(frm_Rel_Faturamento_Graficos_Faturamento_Produto), "Gráfico de Faturamento Produto", "Gráficos Faturamento", "Produto", 1)
    End Sub

    ''' <summary>
    ''' Opens the chart broken down by state (UF).
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Graficos_UFEstado_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Graficos_UFEstado.Click
        frm_Rel_Faturamento_Graficos_Faturamento_UF_Estado = New frm_Rel_Faturamento

        ' Slash in "UF/Estado" is part of the caption text passed on, not a separator interpreted
        ' here.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Graficos_Faturamento_UF_Estado, NameOf(frm_Rel_Faturamento_Graficos_Faturamento_UF_Estado), "Gráfico de Faturamento UF/Estado", "Gráficos Faturamento", "UF/Estado", 1)
    End Sub

    ''' <summary>
    ''' Chart by product subgroup, in the same group as the other faturamento charts.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Graficos_SubGrupo_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Graficos_SubGrupo.Click
        frm_Rel_Faturamento_Graficos_Faturamento_SubGrupo = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Graficos_Faturamento_SubGrupo, NameOf(frm_Rel_Faturamento_Graficos_Faturamento_SubGrupo), "Gráfico de Faturamento SubGrupo", "Gráficos Faturamento", "SubGrupo", 1)
    End Sub

    ''' <summary>
    ''' Chart by city; same structure as the other chart handlers, only the variable and the strings
    ''' change.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Graficos_Cidade_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Graficos_Cidade.Click
        frm_Rel_Faturamento_Graficos_Faturamento_Cidade = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Graficos_Faturamento_Cidade, NameOf(frm_Rel_Faturamento_Graficos_Faturamento_Cidade), "Gráfico de Faturamento Cidade", "Gráficos Faturamento", "Cidade", 1)
    End Sub

    ''' <summary>
    ''' First of three "Mapas de Faturamento" handlers (Produto, Vendedor, Cliente).
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Mapas_Produto_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Mapas_Produto.Click
        frm_Rel_Faturamento_Mapas_Faturamento_Produto = New frm_Rel_Faturamento

        ' All three Mapas handlers pass the identical title "Mapas de Faturamento" and group
        ' "Mapas Faturamento"; the sub-caption and the variable name are the only arguments that
        ' differ between them.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Mapas_Faturamento_Produto, NameOf(frm_Rel_Faturamento_Mapas_Faturamento_Produto), "Mapas de Faturamento", "Mapas Faturamento", "Produto", 1)
    End Sub

    ''' <summary>
    ''' Start of the Ordem de Serviço reports: Cliente, Produto, Data de Emissão, Data de Entrega
    ''' and, further down, Carteira.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Ordens_Servico_Cliente_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Ordens_Servico_Cliente.Click
        frm_Rel_Faturamento_Ordem_de_Servico_Cliente = New frm_Rel_Faturamento

        ' Group "Ordem de Serviço" with sub-caption "Cliente"; "Cliente" also appears as a
        ' sub-caption under Pedidos, Orçamentos and Mapas.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Ordem_de_Servico_Cliente, NameOf(frm_Rel_Faturamento_Ordem_de_Servico_Cliente), "Relatório de Ordem de Serviço Cliente", "Ordem de Serviço", "Cliente", 1)
    End Sub

    ''' <summary>
    ''' Product view of the service-order report.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Ordens_Servico_Produto_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Ordens_Servico_Produto.Click
        frm_Rel_Faturamento_Ordem_de_Servico_Produto = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Ordem_de_Servico_Produto, NameOf(frm_Rel_Faturamento_Ordem_de_Servico_Produto), "Relatório de Ordem de Serviço Produto", "Ordem de Serviço", "Produto", 1)
    End Sub

    ''' <summary>
    ''' Variable uses the shortened DtEmissao while the captions spell out "Data de Emissão"; NameOf
    ''' passes the short identifier, not the caption.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Ordens_Servico_Data_Emissao_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Ordens_Servico_Data_Emissao.Click
        frm_Rel_Faturamento_Ordem_de_Servico_DtEmissao = New frm_Rel_Faturamento

        ' Title and sub-caption carry accented characters, passed through unchanged as part of the
        ' strings.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Ordem_de_Servico_DtEmissao, NameOf(frm_Rel_Faturamento_Ordem_de_Servico_DtEmissao), "Relatório de Ordem de Serviço Data de Emissão", "Ordem de Serviço", "Data de Emissão", 1)
    End Sub

    ''' <summary>
    ''' Delivery-date view of service orders, mirroring the emission-date handler above.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Ordens_Servico_Data_Entrega_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Ordens_Servico_Data_Entrega.Click
        frm_Rel_Faturamento_Ordem_de_Servico_DtEntrega = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Ordem_de_Servico_DtEntrega, NameOf(frm_Rel_Faturamento_Ordem_de_Servico_DtEntrega), "Relatório de Ordem de Serviço Data de Entrega", "Ordem de Serviço", "Data de Entrega", 1)
    End Sub

    ''' <summary>
    ''' Start of the Pedidos reports; the group caption "Pedidos" is reused by the Cliente, Produto,
    ''' Data de Emissão, Data de Entrega, Vendedor, Status, Cargas, Forma de Pagamento and Carteira
    ''' handlers.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Cliente_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Cliente.Click
        frm_Rel_Faturamento_Pedidos_Cliente = New frm_Rel_Faturamento

        ' Title uses the "Relatório de Pedidos - X" form, while the Ordem de Serviço titles have
        ' no dash.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Cliente, NameOf(frm_Rel_Faturamento_Pedidos_Cliente), "Relatório de Pedidos - Cliente", "Pedidos", "Cliente", 1)
    End Sub

    ''' <summary>
    ''' Product view of orders.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Produto_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Produto.Click
        frm_Rel_Faturamento_Pedidos_Produto = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Produto, NameOf(frm_Rel_Faturamento_Pedidos_Produto), "Relatório de Pedidos - Produto", "Pedidos", "Produto", 1)
    End Sub

    ''' <summary>
    ''' Variable spells out Data_de_Emissao, unlike the DtEmissao variable of the service-order
    ''' report, so the two pass different names through NameOf.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Data_Emissao_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Data_Emissao.Click
        frm_Rel_Faturamento_Pedidos_Data_de_Emissao = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Data_de_Emissao, NameOf(frm_Rel_Faturamento_Pedidos_Data_de_Emissao), "Relatório de Pedidos - Data de Emissão", "Pedidos", "Data de Emissão", 1)

    End Sub

    ''' <summary>
    ''' Delivery-date view of orders.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Data_Entrega_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Data_Entrega.Click
        frm_Rel_Faturamento_Pedidos_Data_de_Entrega = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Data_de_Entrega, NameOf(frm_Rel_Faturamento_Pedidos_Data_de_Entrega), "Relatório de Pedidos - Data de Entrega", "Pedidos", "Data de Entrega", 1)
    End Sub

    ''' <summary>
    ''' Orders grouped by seller.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Vendedor_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Vendedor.Click
        frm_Rel_Faturamento_Pedidos_Vendedor = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Vendedor, NameOf(frm_Rel_Faturamento_Pedidos_Vendedor), "Relatório de Pedidos - Vendedor", "Pedidos", "Vendedor", 1)
    End Sub

    ''' <summary>
    ''' Orders by status; a separate status report for budgets appears further down under
    ''' "Orçamentos".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Status_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Status.Click
        frm_Rel_Faturamento_Pedidos_Status = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Status, NameOf(frm_Rel_Faturamento_Pedidos_Status), "Relatório de Pedidos - Status", "Pedidos", "Status", 1)
    End Sub

    ''' <summary>
    ''' Start of the Orçamentos reports (Cliente, Produto, Vendedor, plus Status further down).
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Orcamentos_Cliente_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Orcamentos_Cliente.Click
        frm_Rel_Faturamento_Orcamentos_Cliente = New frm_Rel_Faturamento

        ' Singular "Orçamento" in this title differs from the plural used by the sibling budget
        ' titles; only the text changes.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Orcamentos_Cliente, NameOf(frm_Rel_Faturamento_Orcamentos_Cliente), "Relatório de Orçamento Cliente", "Orçamentos", "Cliente", 1)
    End Sub

    Private Sub mnu_Faturamento_Relatorios_Orcamentos_Produto_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Orcamentos_Produto.Click
        frm_Rel_Faturamento_Orcamentos_Produto = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Orcamentos_Produto, NameOf(frm_Rel_Faturamento_Orcamentos_Produto), "Relatório de Orçamentos Produto", "Orçamentos", "Produto", 1)
    End Sub

    ''' <summary>
    ''' Budgets by seller.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Orcamentos_Vendedor_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Orcamentos_Vendedor.Click
        frm_Rel_Faturamento_Orcamentos_Vendedor = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Orcamentos_Vendedor, NameOf(frm_Rel_Faturamento_Orcamentos_Vendedor), "Relatório de Orçamentos Vendedor", "Orçamentos", "Vendedor", 1)
    End Sub

    ''' <summary>
    ''' Menu item says Clientes, but the sub-caption passed is "Entidade - Com Movimento"; the
    ''' strings in the call are what reach CentraMDIFilho_Relatorio.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Com_Movimento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Com_Movimento.Click
        frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Com_Movimento = New frm_Rel_Faturamento

        ' "Com Movimento" and the matching "Sem Movimento" below are the only difference in
        ' sub-caption between the two history reports sharing the "Histórico de Movimentação"
        ' group.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Com_Movimento, NameOf(frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Com_Movimento), "Relatório de Faturamento Clientes Com Movimentação", "Histórico de Movimentação", "Entidade - Com Movimento", 1)
    End Sub

    ''' <summary>
    ''' Handler name ends in Sem_Movimentacao, while its variable ends in Sem_Movimento; the
    ''' variable's identifier is the one passed as a name.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Sem_Movimentacao_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Sem_Movimentacao.Click
        frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Sem_Movimento = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Sem_Movimento, NameOf(frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Sem_Movimento), "Relatório de Faturamento Clientes Sem Movimentação", "Histórico de Movimentação", "Entidade - Sem Movimento", 1)
    End Sub

    ''' <summary>
    ''' Second "Mapas de Faturamento" handler, with sub-caption "Vendedor".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Mapas_Vendedor_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Mapas_Vendedor.Click
        frm_Rel_Faturamento_Mapas_Faturamento_Vendedor = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Mapas_Faturamento_Vendedor, NameOf(frm_Rel_Faturamento_Mapas_Faturamento_Vendedor), "Mapas de Faturamento", "Mapas Faturamento", "Vendedor", 1)
    End Sub

    ''' <summary>
    ''' Chart by product group, beside the SubGrupo chart above.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Graficos_Grupo_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Graficos_Grupo.Click
        frm_Rel_Faturamento_Graficos_Faturamento_Grupo = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Graficos_Faturamento_Grupo, NameOf(frm_Rel_Faturamento_Graficos_Faturamento_Grupo), "Gráfico de Faturamento Grupo", "Gráficos Faturamento", "Grupo", 1)
    End Sub

    ''' <summary>
    ''' Chart by brand.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Graficos_Marca_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Graficos_Marca.Click
        frm_Rel_Faturamento_Graficos_Faturamento_Marca = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Graficos_Faturamento_Marca, NameOf(frm_Rel_Faturamento_Graficos_Faturamento_Marca), "Gráfico de Faturamento Marca", "Gráficos Faturamento", "Marca", 1)
    End Sub

    ''' <summary>
    ''' Only handler here on the Financeiro menu: it builds frm_Rel_Financeiro instead of a
    ''' Faturamento or Cadastros form.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_Regiao_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_Regiao.Click
        frm_Rel_Financeiro_Contas_Receber_Regiao = New frm_Rel_Financeiro

        ' Passes 2 as the last argument where every other handler in this file passes 1; for
        ' example this call sends group "Contas a Receber", sub-caption "Região", code 2.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Regiao, NameOf(frm_Rel_Financeiro_Contas_Receber_Regiao), "Relatório de Contas a Receber por Região", "Contas a Receber", "Região", 2)
    End Sub

    ''' <summary>
    ''' Cancelled invoices grouped by cancellation reason; pairs with the Documento report above
    ''' through the shared "Notas Canceladas" group.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Notas_Canceladas_Motivo_Cancelamento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Notas_Canceladas_Motivo_Cancelamento.Click
        frm_Rel_Faturamento_Canceladas_Motivo_Cancelamento = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Canceladas_Motivo_Cancelamento, NameOf(frm_Rel_Faturamento_Canceladas_Motivo_Cancelamento), "Relatório de Notas Canceladas - Motivo Cancelamento", "Notas Canceladas", "Motivo Cancelamento", 1)
    End Sub

    ''' <summary>
    ''' ISS service tax by municipality, under the plain "Faturamento" group.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio.Click
        frm_Rel_Faturamento_ISS_Municipio = New frm_Rel_Faturamento

        ' Group "Faturamento" is also used by the Conferência, Sugestão de Compra, Números de
        ' Série, Fornecedor Principal and Tipo handlers.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_ISS_Municipio, NameOf(frm_Rel_Faturamento_ISS_Municipio), "Relatório de Faturamento - ISS Por Município", "Faturamento", "ISS Por Município", 1)
    End Sub

    ''' <summary>
    ''' Third "Mapas de Faturamento" handler, sub-caption "Cliente".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Mapas_Cliente_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Mapas_Cliente.Click
        frm_Rel_Faturamento_Mapas_Faturamento_Cliente = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Mapas_Faturamento_Cliente, NameOf(frm_Rel_Faturamento_Mapas_Faturamento_Cliente), "Mapas de Faturamento", "Mapas Faturamento", "Cliente", 1)
    End Sub

    ''' <summary>
    ''' Start of the "Cupom Fiscal" reports (Redução Z espelho, Conferência and Impressora further
    ''' down).
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ_Espelho_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ_Espelho.Click
        frm_Rel_Faturamento_Cupom_Fiscal_ReducaoZ_Espelho = New frm_Rel_Faturamento

        ' Sub-caption "Redução Z - Espelho" puts the words in a different order from the title
        ' "Espelho Redução Z"; both are passed as fixed text.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_ReducaoZ_Espelho, NameOf(frm_Rel_Faturamento_Cupom_Fiscal_ReducaoZ_Espelho), "Relatório de Cupom Fiscal Espelho Redução Z", "Cupom Fiscal", "Redução Z - Espelho", 1)
    End Sub

    ''' <summary>
    ''' Billing check report; its sub-caption "Conferência" is also used by the Cupom Fiscal check
    ''' below, so the group caption separates them.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Conferencia_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Conferencia.Click
        frm_Rel_Faturamento_Conferencia = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Conferencia, NameOf(frm_Rel_Faturamento_Conferencia), "Relatório de Faturamento Conferência", "Faturamento", "Conferência", 1)
    End Sub

    ''' <summary>
    ''' Fiscal receipt check report, in the "Cupom Fiscal" group.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Conferencia_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Conferencia.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Conferencia = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Conferencia, NameOf(frm_Rel_Faturamento_Cupom_Fiscal_Conferencia), "Relatório de Cupom Fiscal Conferência", "Cupom Fiscal", "Conferência", 1)
    End Sub

    ''' <summary>
    ''' Start of the Cadastros reports: these sit on the Faturamento menu but build
    ''' frm_Rel_Cadastros, and they still pass 1 as the last argument.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_Todos_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_Todos.Click
        frm_Rel_Cadastros_Entidades_Todos = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Todos, NameOf(frm_Rel_Cadastros_Entidades_Todos), "Relatório de Cadastro de Entidades", "Entidades", "Todos", 1)
    End Sub

    ''' <summary>
    ''' Customer-only registry listing.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes.Click
        frm_Rel_Cadastros_Entidades_Clientes = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes, NameOf(frm_Rel_Cadastros_Entidades_Clientes), "Relatório de Cadastro de Clientes", "Entidades", "Clientes", 1)
    End Sub

    ''' <summary>
    ''' Sub-caption "Clientes - Vendedor" is singular while the title says "Vendedores"; only the
    ''' passed strings matter to the call.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesVendedores_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesVendedores.Click
        frm_Rel_Cadastros_Entidades_Clientes_Vendedor = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes_Vendedor, NameOf(frm_Rel_Cadastros_Entidades_Clientes_Vendedor), "Relatório de Cadastro de Entidades - Cliente Vendedores", "Entidades", "Clientes - Vendedor", 1)

    End Sub

    ''' <summary>
    ''' Customers grouped by type.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesTipo_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesTipo.Click
        frm_Rel_Cadastros_Entidades_Clientes_Tipo = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes_Tipo, NameOf(frm_Rel_Cadastros_Entidades_Clientes_Tipo), "Relatório de Cadastro de Entidades Cliente - Tipo", "Entidades", "Clientes - Tipo", 1)
    End Sub

    ''' <summary>
    ''' Supplier registry listing.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_Fornecedores_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_Fornecedores.Click
        frm_Rel_Cadastros_Entidades_Fornecedores = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Fornecedores, NameOf(frm_Rel_Cadastros_Entidades_Fornecedores), "Relatório de Cadastro de Fornecedores", "Entidades", "Fornecedores", 1)
    End Sub

    ''' <summary>
    ''' Carrier registry listing.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_Transportadores_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_Transportadores.Click
        frm_Rel_Cadastros_Entidades_Transportadores = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Transportadores, NameOf(frm_Rel_Cadastros_Entidades_Transportadores), "Relatório de Cadastro de Transportadores", "Entidades", "Transportadores", 1)
    End Sub

    ''' <summary>
    ''' Seller registry listing.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_Vendedores_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_Vendedores.Click
        frm_Rel_Cadastros_Entidades_Vendedores = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Vendedores, NameOf(frm_Rel_Cadastros_Entidades_Vendedores), "Relatório de Cadastro de Vendedores", "Entidades", "Vendedores", 1)
    End Sub

    ''' <summary>
    ''' Employee registry listing.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_Funcionarios_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_Funcionarios.Click
        frm_Rel_Cadastros_Entidades_Funcionarios = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Funcionarios, NameOf(frm_Rel_Cadastros_Entidades_Funcionarios), "Relatório de Cadastro de Funcionários", "Entidades", "Funcionários", 1)
    End Sub

    ''' <summary>
    ''' First of two "Usuários" reports; both pass the identical title "Relatório de Cadastro de
    ''' Usuários".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Usuarios_Cadastro_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Usuarios_Cadastro.Click
        frm_Rel_Cadastros_Usuarios_Cadastro = New frm_Rel_Cadastros

        ' Sub-caption "Cadastro" is what distinguishes this call from the Permissões one, apart
        ' from the variable name.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Usuarios_Cadastro, NameOf(frm_Rel_Cadastros_Usuarios_Cadastro), "Relatório de Cadastro de Usuários", "Usuários", "Cadastro", 1)
    End Sub

    ''' <summary>
    ''' User permissions report, sharing title and group with the user registry report above.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Usuarios_Permissoes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Usuarios_Permissoes.Click
        frm_Rel_Cadastros_Usuarios_Permissoes = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Usuarios_Permissoes, NameOf(frm_Rel_Cadastros_Usuarios_Permissoes), "Relatório de Cadastro de Usuários", "Usuários", "Permissões", 1)
    End Sub

    ''' <summary>
    ''' Customers by city.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesCidade_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesCidade.Click
        frm_Rel_Cadastros_Entidades_Clientes_Cidade = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes_Cidade, NameOf(frm_Rel_Cadastros_Entidades_Clientes_Cidade), "Relatório de Cadastro de Entidades Cliente - Cidade", "Entidades", "Clientes - Cidade", 1)
    End Sub

    ''' <summary>
    ''' Customers by state.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesEstadoUF_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesEstadoUF.Click
        frm_Rel_Cadastros_Entidades_Clientes_Estado_UF = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes_Estado_UF, NameOf(frm_Rel_Cadastros_Entidades_Clientes_Estado_UF), "Relatório de Cadastro de Entidades Cliente - Estado/UF", "Entidades", "Clientes - Estado/UF", 1)
    End Sub

    ''' <summary>
    ''' Handler name carries Enttidades while the variable and captions use Entidades; the variable
    ''' name is the one passed through NameOf.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ.Click
        frm_Rel_Cadastros_Entidades_Grafico_CPF_CNPJ = New frm_Rel_Cadastros

        ' Chart of entities split by CPF/CNPJ, opened through the same CentraMDIFilho_Relatorio
        ' call as the text reports.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Grafico_CPF_CNPJ, NameOf(frm_Rel_Cadastros_Entidades_Grafico_CPF_CNPJ), "Relatório Gráficos de Entidades CPF/CNPJ", "Entidades", "Gráfico CPF/CNPJ", 1)
    End Sub

    ''' <summary>
    ''' Customers by preferred due day.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento.Click
        frm_Rel_Cadastros_Entidades_Clientes_Melhor_Dia = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes_Melhor_Dia, NameOf(frm_Rel_Cadastros_Entidades_Clientes_Melhor_Dia), "Relatório de Cadastro de Entidades - Melhor Dia de Vencimento", "Entidades", "Clientes - Melhor Dia", 1)
    End Sub

    ''' <summary>
    ''' Mailing-list report for customers.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_Mala_Direta_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_Mala_Direta.Click
        frm_Rel_Cadastros_Entidades_Mala_Direta = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Mala_Direta, NameOf(frm_Rel_Cadastros_Entidades_Mala_Direta), "Relatório de Cadastro de Entidades - Cliente Mala Direta", "Entidades", "Mala Direta", 1)

    End Sub

    ''' <summary>
    ''' Birthday report for entities, in the "Entidades" group.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Entidades_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Entidades.Click
        frm_Rel_Cadastros_Entidades_Aniversario = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Aniversario, NameOf(frm_Rel_Cadastros_Entidades_Aniversario), "Relatório de Cadastro de Aniversários - Clientes", "Entidades", "Aniversário - Clientes", 1)
    End Sub

    ''' <summary>
    ''' Birthday report for contacts; unlike the entity reports it passes group "Contatos", although
    ''' it uses the same frm_Rel_Cadastros class.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Contatos_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Contatos.Click
        frm_Rel_Cadastros_Contatos_Aniversario = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Contatos_Aniversario, NameOf(frm_Rel_Cadastros_Contatos_Aniversario), "Relatório de Cadastro de Aniversários - Contatos", "Contatos", "Aniversário - Contatos", 1)
    End Sub

    ''' <summary>
    ''' Fiscal receipts by printer, third report in the "Cupom Fiscal" group.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Impressora_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Impressora.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Impressora = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Impressora, NameOf(frm_Rel_Faturamento_Cupom_Fiscal_Impressora), "Relatório de Cupom Fiscal por Impressora", "Cupom Fiscal", "Impressora", 1)
    End Sub

    ''' <summary>
    ''' Purchase suggestion derived from billing, placed under the "Faturamento" group.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompra_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompra.Click
        frm_Rel_Faturamento_Sugestao_Compra = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Sugestao_Compra, NameOf(frm_Rel_Faturamento_Sugestao_Compra), "Relatório de Sugestão de Compra Baseado no Faturamento", "Faturamento", "Sugestão de Compra", 1)
    End Sub

    ''' <summary>
    ''' Last Ordem de Serviço report; shares sub-caption "Carteira" with the Pedidos Carteira
    ''' handler at the end, so only the group caption and variable tell them apart.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Ordens_Servico_Carteira_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Ordens_Servico_Carteira.Click
        frm_Rel_Faturamento_Ordem_de_Servico_Carteira = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Ordem_de_Servico_Carteira, NameOf(frm_Rel_Faturamento_Ordem_de_Servico_Carteira), "Relatório de Ordem de Serviço por Carteira", "Ordem de Serviço", "Carteira", 1)
    End Sub

    ''' <summary>
    ''' Billing by serial numbers.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_NumerosDeSerie_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_NumerosDeSerie.Click
        frm_Rel_Faturamento_Numeros_Serie = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Numeros_Serie, NameOf(frm_Rel_Faturamento_Numeros_Serie), "Relatório de Faturamento por Números de Série", "Faturamento", "Números de Série", 1)
    End Sub

    ''' <summary>
    ''' Billing by main supplier.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_FornecedorPrincipal_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_FornecedorPrincipal.Click
        frm_Rel_Faturamento_Fornecedor_Principal = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Fornecedor_Principal, NameOf(frm_Rel_Faturamento_Fornecedor_Principal), "Relatório de Faturamento por Fornecedor Principal", "Faturamento", "Fornecedor Principal", 1)
    End Sub

    ''' <summary>
    ''' Handler name mentions Vendedor_Status, but the variable, title and sub-caption all describe
    ''' budgets by status only.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Orcamentos_Vendedor_Status_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Orcamentos_Vendedor_Status.Click
        frm_Rel_Faturamento_Orcamentos_Status = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Orcamentos_Status, NameOf(frm_Rel_Faturamento_Orcamentos_Status), "Relatório de Orçamentos por Status", "Orçamentos", "Status", 1)
    End Sub

    ''' <summary>
    ''' Commissions by price table; with the Recebimento handler at the top it forms the "Comissões"
    ''' group.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Comissao_TabelaPreco_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Comissao_TabelaPreco.Click
        frm_Rel_Faturamento_Comissoes_Tabela_Preco = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Comissoes_Tabela_Preco, NameOf(frm_Rel_Faturamento_Comissoes_Tabela_Preco), "Relatório de Comissões por Tabela de Preço", "Comissões", "Tabela Preço", 1)
    End Sub

    ''' <summary>
    ''' Order loads (Cargas) report.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Cargas_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Cargas.Click
        frm_Rel_Faturamento_Pedidos_Cargas = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Cargas, NameOf(frm_Rel_Faturamento_Pedidos_Cargas), "Relatório de Cargas dos Pedidos", "Pedidos", "Cargas", 1)
    End Sub

    ''' <summary>
    ''' Billing by type, under the "Faturamento" group.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Tipo_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Tipo.Click
        frm_Rel_Faturamento_Tipo = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Tipo, NameOf(frm_Rel_Faturamento_Tipo), "Relatório de Faturamento por Tipo", "Faturamento", "Tipo", 1)
    End Sub

    ''' <summary>
    ''' Orders by payment method.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Forma_Pagamento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Forma_Pagamento.Click
        frm_Rel_Faturamento_Pedidos_Forma_Pagamento = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Forma_Pagamento, NameOf(frm_Rel_Faturamento_Pedidos_Forma_Pagamento), "Relatório de Pedidos - Forma de Pagamento", "Pedidos", "Forma de Pagamento", 1)
    End Sub

    ''' <summary>
    ''' Orders by portfolio; same sub-caption "Carteira" as the service-order portfolio report,
    ''' different group caption "Pedidos".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Carteira_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Carteira.Click
        frm_Rel_Faturamento_Pedidos_Carteira = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Carteira, NameOf(frm_Rel_Faturamento_Pedidos_Carteira), "Relatório de Pedidos - Carteira", "Pedidos", "Carteira", 1)
    End Sub
End Class
