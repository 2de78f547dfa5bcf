' Turns clicks on the main window's menus and buttons into child windows opened inside this MDI
' parent. Plain screens are passed as an existing form reference to CentraMDIFilho. Report entries
' first assign a new instance of a report form type (frm_Rel_Compras, frm_Rel_Financeiro and the
' like) to their own variable. They then pass that instance, the variable's name as text, a window
' title and two captions to CentraMDIFilho_Relatorio. Both helpers take a trailing integer that
' stays the same within a menu area: 4 for Compras, 6 for Contabilidade, 3 for Estoque, 2 for
' Financeiro, 7 for Nota Fiscal, and 1 for Faturamento and the NF-e status report. The help,
' Mivorio page and NF-e web service entries add their own checks or setup.
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Menus"

#Region "Compras"

#Region "Compras - Relatorios - Ordem de Compra"
    ''' <summary>
    ''' Creates a fresh frm_Rel_Compras on every click and stores it in a variable used only by this
    ''' entry, so that variable always points at the newest partial-control report window. One
    ''' report class serves several Compras entries, and they differ only in the variable and the
    ''' strings passed.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Ordem_Compra_Parcial_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Ordem_Compra_Parcial.Click
        frm_Rel_Compras_Ordem_de_Compra_Controle_Parcial = New frm_Rel_Compras
        ' The third argument spells the variable's name as a string, followed by the window title
        ' and the two captions. Nothing links the string to the variable, so renaming one means
        ' updating the other by hand.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Ordem_de_Compra_Controle_Parcial, "frm_Rel_Compras_Ordem_de_Compra_Controle_Parcial", "Relatório de Ordem de Compra - Controle Parcial de Compras", "Ordem de Compra", "Controle Parcial Compras", 4)
    End Sub
    ''' <summary>
    ''' Same pattern as the partial-control report. It uses a separate variable, so opening this
    ''' report does not overwrite the other Ordem de Compra variable, and it uses "Comprador" as its
    ''' distinguishing second caption.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Ordem_Compra_Comprador_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Ordem_Compra_Comprador.Click
        frm_Rel_Compras_Ordem_de_Compra_Comprador = New frm_Rel_Compras
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Ordem_de_Compra_Comprador, "frm_Rel_Compras_Ordem_de_Compra_Comprador", "Relatório de Ordem de Compra SubGrupo", "Ordem de Compra", "Comprador", 4)
    End Sub
#End Region

#Region "Compras - Relatorios - Solicitação"
    ''' <summary>
    ''' Solicitação reports also reuse frm_Rel_Compras, with a new instance per click. Only the
    ''' variable, the name string and the captions decide which report a window represents.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Solicitacao_Status_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Solicitacao_Status.Click
        frm_Rel_Compras_Solicitacao_Status = New frm_Rel_Compras
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Solicitacao_Status, "frm_Rel_Compras_Solicitacao_Status", "Relatório de Solicitação Status", "Solicitação", "Status", 4)
    End Sub
    ''' <summary>
    ''' Differs from the Status entry by its own variable and by the second caption
    ''' "Transferências". The first caption "Solicitação" is shared by both.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Solicitacao_TRF_Filiais_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Solicitacao_TRF_Filiais.Click
        frm_Rel_Compras_Solicitacao_TRF = New frm_Rel_Compras
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Solicitacao_TRF, "frm_Rel_Compras_Solicitacao_TRF", "Relatório de Solicitação Status", "Solicitação", "Transferências", 4)
    End Sub
#End Region

#Region "Compras - NFE"

    ''' <summary>
    ''' Passes the frm_NotaFiscal_Entrada_Conferencia reference as it stands instead of creating an
    ''' instance. Each click hands CentraMDIFilho whatever object that reference currently holds.
    ''' </summary>
    Private Sub mnu_Compras_NotaFiscal_Entrada_Conferencia_Click(sender As Object, e As EventArgs) Handles mnu_Compras_NotaFiscal_Entrada_Conferencia.Click
        Call CentraMDIFilho(Me, frm_NotaFiscal_Entrada_Conferencia, 4)
    End Sub

#End Region

#End Region

#Region "Contabilidade"

#Region "Contabilidade - Consultas"

    ''' <summary>
    ''' Contabilidade entries pass 6 as the trailing argument, both for plain screens like this
    ''' query and for the report entries below.
    ''' </summary>
    Private Sub mnu_Contabilidade_Consulta_Documentos_Fiscais_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Consulta_Documentos_Fiscais.Click
        Call CentraMDIFilho(Me, frm_Consulta_Documentos_Fiscais, 6)
    End Sub
#End Region

#Region "Contabilidade - Relatorios - Contabeis - Custo"
    ''' <summary>
    ''' Builds a new frm_Rel_Contabil for the model-3 management-account cost report. The captions
    ''' "Custos" and "Conta Gerencial Mod3" are what set it apart from other uses of
    ''' frm_Rel_Contabil.
    ''' </summary>
    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD3_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD3.Click
        frm_Rel_Contabil_Custos_Conta_Gerencial_MOD3 = New frm_Rel_Contabil
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Conta_Gerencial_MOD3, "frm_Rel_Contabil_Custos_Conta_Gerencial_MOD3", "Relatório de Custos Conta Gerencial - Modelo 3", "Custos", "Conta Gerencial Mod3", 6)
    End Sub

#End Region

#Region "Contabilidade - Relatorios - Fiscais - Saidas"
    ''' <summary>
    ''' The fiscal outputs report uses its own form type, frm_Rel_Fiscal, again created anew per
    ''' click and stored in a dedicated variable. Its area value is the same 6 as the other
    ''' Contabilidade entries.
    ''' </summary>
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_Retencoes_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_Retencoes.Click
        frm_Rel_Fiscal_Saidas_Retencoes = New frm_Rel_Fiscal
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_Retencoes, "frm_Rel_Fiscal_Saidas_Retencoes", "Relatório Fiscal de Saídas - Retenções", "Saidas", "Retenções", 6)
    End Sub
#End Region

#End Region

#Region "Estoque"

#Region "Estoque - Consultas - Rapida"

    ''' <summary>
    ''' The menu entry and the btn_Consulta_Estoque_Rapida handler pass the same form and the same
    ''' value 3, so both routes open the simplified stock query identically. A change to one should
    ''' be copied to the other.
    ''' </summary>
    Private Sub mnu_Estoque_Consultas_Rapida_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Consultas_Rapida.Click
        Call CentraMDIFilho(Me, frm_Consulta_Estoque_Simplificado, 3)
    End Sub

    ''' <summary>
    ''' A button duplicate of the quick-query menu item; it must stay in step with it.
    ''' </summary>
    Private Sub btn_Consulta_Estoque_Rapida_Click(sender As Object, e As EventArgs) Handles btn_Consulta_Estoque_Rapida.Click
        Call CentraMDIFilho(Me, frm_Consulta_Estoque_Simplificado, 3)
    End Sub

    ''' <summary>
    ''' Unlike the quick button, this one passes frm_Consulta_Estoque rather than the simplified
    ''' form. It still uses the Estoque value 3.
    ''' </summary>
    Private Sub btn_Consulta_Estoque_Normal_Click(sender As Object, e As EventArgs) Handles btn_Consulta_Estoque_Normal.Click
        Call CentraMDIFilho(Me, frm_Consulta_Estoque, 3)
    End Sub

#End Region

#Region "Estoque - Relatorios  - Cadastros"

    ''' <summary>
    ''' Two price-history reports share frm_Rel_Materiais and the same window title. This one is
    ''' marked by its variable name and the caption "Material - Histórico Preço".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco.Click
        frm_Rel_Materiais_Cadastros_Material_Historico_Preco_Markup = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Cadastros_Material_Historico_Preco_Markup, "frm_Rel_Materiais_Cadastros_Material_Historico_Preco_Markup", "Relatório de Cadastro de Materiais Histórico Alterações de Preço", "Cadastros", "Material - Histórico Preço", 3)
    End Sub

    ''' <summary>
    ''' Companion to the previous entry, told apart by the caption "Material - Histórico Vl. Venda"
    ''' and its own variable. Each click replaces that variable's instance.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco_Venda_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco_Venda.Click
        frm_Rel_Materiais_Cadastros_Material_Historico_Preco_Valor_Venda = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Cadastros_Material_Historico_Preco_Valor_Venda, "frm_Rel_Materiais_Cadastros_Material_Historico_Preco_Valor_Venda", "Relatório de Cadastro de Materiais Histórico Alterações de Preço", "Cadastros", "Material - Histórico Vl. Venda", 3)
    End Sub
#End Region

#Region "Estoque - Conferencia"
    ''' <summary>
    ''' The inventory check screen is opened through the plain helper with the Estoque value,
    ''' without creating a new instance.
    ''' </summary>
    Private Sub mnu_Estoque_Conferencia_Estoque_Inventario_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Conferencia_Estoque_Inventario.Click
        Call CentraMDIFilho(Me, frm_Materiais_Conferencia_Estoque, 3)
    End Sub
#End Region

#Region "Estoque - Cadastros - Almoxarifado"

    ''' <summary>
    ''' Each Estoque registration entry (almoxarifado, setor, warranty type, NCM) follows the same
    ''' one-line pattern with value 3. Adding another entry means copying this shape.
    ''' </summary>
    Private Sub mnu_Estoque_Cadastros_Almoxarifado_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_Almoxarifado.Click
        Call CentraMDIFilho(Me, frm_Materiais_Almoxarifado, 3)
    End Sub

    ''' <summary>
    ''' The sector form is passed by reference like the other Estoque registrations, so repeated
    ''' clicks reuse what frm_Setor holds.
    ''' </summary>
    Private Sub mnu_Estoque_Cadastros_Setor_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_Setor.Click
        Call CentraMDIFilho(Me, frm_Setor, 3)
    End Sub

    ''' <summary>
    ''' The warranty-type form is passed by reference with the Estoque value 3, like the other
    ''' registrations.
    ''' </summary>
    Private Sub mnu_Estoque_Cadastros_TipoDeGarantia_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_TipoDeGarantia.Click
        Call CentraMDIFilho(Me, frm_Materiais_Tipo_Garantia, 3)
    End Sub

    ''' <summary>
    ''' The NCM registration form is passed by reference with the Estoque value 3, like the other
    ''' registrations.
    ''' </summary>
    Private Sub mnu_Estoque_Cadastros_NCM_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_NCM.Click
        Call CentraMDIFilho(Me, frm_Materiais_NCM, 3)
    End Sub

#End Region

#Region "Estoque - Consultas - Almoxarifado"
    ''' <summary>
    ''' Stock query by almoxarifado, a separate form from both the quick and the normal stock
    ''' queries opened by the buttons.
    ''' </summary>
    Private Sub mnu_Estoque_ConsultaEstoque_Almoxarifado_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_ConsultaEstoque_Almoxarifado.Click
        Call CentraMDIFilho(Me, frm_Consulta_Estoque_Almoxarifado, 3)
    End Sub
#End Region

#Region "Estoque - Relatorios - EstoqueMovimentacao"
    ''' <summary>
    ''' Both movement reports use frm_Rel_Materiais with distinct variables. Here the captions are
    ''' "Estoque Movimentação" and "Almoxarifado".
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado.Click
        frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado, "frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado", "Relatório de Estoque Movimentação Almoxarifado", "Estoque Movimentação", "Almoxarifado", 3)
    End Sub
    ''' <summary>
    ''' The transfer report shares the second caption "Almoxarifado" with the movement report. Its
    ''' first caption, "Transferências", and its own variable keep the two apart.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Transferencia_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Transferencia.Click
        frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado_Transferencia = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado_Transferencia, "frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado_Transferencia", "Relatório de Transferência entre Almoxarifados", "Transferências", "Almoxarifado", 3)
    End Sub
#End Region

#Region "Estoque - Requisicoes"

    ''' <summary>
    ''' Opens the pending-requisitions search through the plain helper with the Estoque value.
    ''' </summary>
    Private Sub mnu_Estoque_Requisicoes_Consulta_Pendentes_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Requisicoes_Consulta_Pendentes.Click
        Call CentraMDIFilho(Me, frm_Busca_Requisicao_Pendentes, 3)
    End Sub

    ''' <summary>
    ''' Opens the simplified requisition issue screen with the same Estoque value 3.
    ''' </summary>
    Private Sub mnu_Estoque_Requisicoes_Emissao_Simplificada_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Requisicoes_Emissao_Simplificada.Click
        Call CentraMDIFilho(Me, frm_Requisicao_Simplificada, 3)
    End Sub

#End Region

#Region "Estoque - Transferencias - Almoxarifado"

    ''' <summary>
    ''' Opens the almoxarifado transfer screen with the Estoque value; the transfer report above
    ''' uses a different form.
    ''' </summary>
    Private Sub mnu_Estoque_Transferencia_Almoxarifado_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Transferencia_Almoxarifado.Click
        Call CentraMDIFilho(Me, frm_Materiais_Almoxarifado_Transferencias, 3)
    End Sub

#End Region

#End Region

#Region "Faturamento"

    ''' <summary>
    ''' Faturamento entries pass 1. This delivery-confirmation screen sits outside the Faturamento
    ''' subregions but uses the same value.
    ''' </summary>
    Private Sub mnu_Faturamento_Confirmacao_Entrega_NF_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Confirmacao_Entrega_NF.Click
        Call CentraMDIFilho(Me, frm_Confirmacao_Entrega_Notas_Fiscais, 1)
    End Sub

#Region "Faturamento - Clientes"

    ''' <summary>
    ''' Two client screens open here, a simplified register and a financial configuration. Both pass
    ''' their existing references with 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Cadastros_Clientes_Resumido_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Clientes_Resumido.Click
        Call CentraMDIFilho(Me, frm_Clientes_Simplificado, 1)
    End Sub

    ''' <summary>
    ''' Opens the client financial configuration screen with the Faturamento value 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Cadastros_Clientes_Configuracoes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Clientes_Configuracoes.Click
        Call CentraMDIFilho(Me, frm_Clientes_Configuracao_Financeira, 1)
    End Sub

#End Region

#Region "Faturamento - Metas de Vendas"

    ''' <summary>
    ''' The five sales-target entries each open a different screen (branch, subgroup, seller,
    ''' commission and commission participation). All use the Faturamento value.
    ''' </summary>
    Private Sub mnu_Faturamento_Metas_Venda_Filial_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Metas_Venda_Filial.Click
        Call CentraMDIFilho(Me, frm_Filial_Metas, 1)
    End Sub

    ''' <summary>
    ''' Opens the subgroup targets screen with the Faturamento value 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Metas_Venda_SubGrupo_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Metas_Venda_SubGrupo.Click
        Call CentraMDIFilho(Me, frm_Materiais_SubGrupo_Metas, 1)
    End Sub

    ''' <summary>
    ''' Opens the seller targets screen with the Faturamento value 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Metas_Venda_Vendedores_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Metas_Venda_Vendedores.Click
        Call CentraMDIFilho(Me, frm_Entidades_Metas, 1)
    End Sub

    ''' <summary>
    ''' Opens the commission targets screen with the Faturamento value 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Metas_Venda_Comissoes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Metas_Venda_Comissoes.Click
        Call CentraMDIFilho(Me, frm_Filial_Metas_Comissao, 1)
    End Sub

    ''' <summary>
    ''' The target-attainment menu item opens the commission participation form,
    ''' frm_Filial_Metas_Comissao_Participacao, not a separate attainment form.
    ''' </summary>
    Private Sub mnu_Faturamento_Metas_Venda_Atingimento_Metas_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Metas_Venda_Atingimento_Metas.Click
        Call CentraMDIFilho(Me, frm_Filial_Metas_Comissao_Participacao, 1)
    End Sub

#End Region

#Region "Faturamento - Mapas"
    ''' <summary>
    ''' Keeps the designer's default handler name, but follows the same pattern as the named
    ''' Faturamento entries.
    ''' </summary>
    Private Sub MAPASToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MAPASToolStripMenuItem.Click
        Call CentraMDIFilho(Me, frm_Mapas, 1)
    End Sub
#End Region

#Region "Faturamento - Metas de Vendas - Relatorios"

    ''' <summary>
    ''' Sales-target reports use frm_Rel_Faturamento with one variable per report. The second
    ''' caption ("SubGrupo", "Vendedor", "Análise - SubG.", "Comissão") is the part that varies most
    ''' between them.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Metas_Venda_SubGrupos_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Metas_Venda_SubGrupos.Click
        frm_Rel_Faturamento_Metas_Venda_SubGrupo = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Metas_Venda_SubGrupo, "frm_Rel_Faturamento_Metas_Venda_SubGrupo", "Relatório de Metas de Venda - SubGrupo", "Metas de Venda", "SubGrupo", 1)
    End Sub

    ''' <summary>
    ''' Shares the first caption "Metas de Venda" with the subgroup report. Its own variable and the
    ''' caption "Vendedor" distinguish it.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Metas_Venda_Vendedor_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Metas_Venda_Vendedor.Click
        frm_Rel_Faturamento_Metas_Venda_Vendedor = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Metas_Venda_Vendedor, "frm_Rel_Faturamento_Metas_Venda_Vendedor", "Relatório de Metas de Venda - SubGrupo", "Metas de Venda", "Vendedor", 1)
    End Sub

    ''' <summary>
    ''' The analysis report uses the shortened caption "Análise - SubG.". Its variable must match
    ''' the name string passed after it.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_SubGrupo_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_SubGrupo.Click
        frm_Rel_Faturamento_Metas_Venda_Analise_SubGrupo = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Metas_Venda_Analise_SubGrupo, "frm_Rel_Faturamento_Metas_Venda_Analise_SubGrupo", "Relatório de Metas de Análise de Venda - SubGrupo", "Metas de Venda", "Análise - SubG.", 1)
    End Sub

    ''' <summary>
    ''' The commission analysis report is marked by the caption "Comissão" and its own variable.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Comissoes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Comissoes.Click
        frm_Rel_Faturamento_Metas_Venda_Analise_Comissoes = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Metas_Venda_Analise_Comissoes, "frm_Rel_Faturamento_Metas_Venda_Analise_Comissoes", "Relatório de Metas de Análise de Venda - SubGrupo", "Metas de Venda", "Comissão", 1)
    End Sub

#End Region

#Region "Faturamento - Subdepartamentos"

    ''' <summary>
    ''' Opens the subdepartment register with the Faturamento value 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Cadastros_SubDepartamentos_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_SubDepartamentos.Click
        Call CentraMDIFilho(Me, frm_SubDepartamentos, 1)
    End Sub

#End Region

#Region "Faturamento - Notas Faturamento - Servico"

    ''' <summary>
    ''' Opens the service-invoice screen with the Faturamento value 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Notas_Faturamento_Servicos_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Notas_Faturamento_Servicos.Click
        Call CentraMDIFilho(Me, frm_Notas_Faturamento_NFSe, 1)
    End Sub

#End Region

#Region "Faturamento - Ordem de Servico"

    ''' <summary>
    ''' The two service-order entries open different forms, a simplified issue screen and a
    ''' maintenance screen. Both use value 1.
    ''' </summary>
    Private Sub mnu_Faturamento_OS_Emissao_Simplificado_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_OS_Emissao_Simplificado.Click
        Call CentraMDIFilho(Me, frm_Ordem_Servico_Simplificado, 1)
    End Sub

    ''' <summary>
    ''' Opens the service-order maintenance screen with the Faturamento value 1.
    ''' </summary>
    Private Sub mnu_Faturamento_OS_Manutencao_Dados_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_OS_Manutencao_Dados.Click
        Call CentraMDIFilho(Me, frm_Ordem_Servico_Manutencao, 1)
    End Sub

#End Region

#Region "Faturamento - Orcamentos - Pendentes"
    ''' <summary>
    ''' Opens the pending-quotes search with the Faturamento value 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Orcamentos_Consulta_Pendentes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Orcamentos_Consulta_Pendentes.Click
        Call CentraMDIFilho(Me, frm_Busca_Orcamentos_Pendentes, 1)
    End Sub
#End Region

#Region "Faturamento - Obras"

    ''' <summary>
    ''' Opens the works register with the Faturamento value 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Cadastros_Obras_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Obras.Click
        Call CentraMDIFilho(Me, frm_Obras, 1)
    End Sub
#End Region

#Region "Faturamento - Troca de Produtos"

    ''' <summary>
    ''' Opens the product-exchange screen with the Faturamento value 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Pedidos_Troca_Produtos_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Pedidos_Troca_Produtos.Click
        Call CentraMDIFilho(Me, frm_Pedidos_Troca_Item, 1)
    End Sub

#End Region

#Region "Faturamento - Tipo de Atendimento"

    ''' <summary>
    ''' Reached from a button rather than a menu item, but uses the Faturamento value 1.
    ''' </summary>
    Private Sub btn_Tipo_Atendimento_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Atendimento.Click
        Call CentraMDIFilho(Me, frm_Tipo_Atendimento, 1)
    End Sub

#End Region

#End Region

#Region "Financeiro"

#Region "Financeiro - Emissao de Recibos"
    ''' <summary>
    ''' Financeiro entries pass 2, here for single receipt issue and below for collective receipt
    ''' printing.
    ''' </summary>
    Private Sub mnu_Financeiro_Emissao_Recibos_Emitir_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Emissao_Recibos_Emitir.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Recibos, 2)
    End Sub

    ''' <summary>
    ''' Opens the collective receipt printing screen with the Financeiro value 2.
    ''' </summary>
    Private Sub mnu_Financeiro_Emissao_Recibos_Impressao_Coletiva_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Emissao_Recibos_Impressao_Coletiva.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Recibos_Impressao_Coletiva, 2)
    End Sub
#End Region

#Region "Financeiro - DDA"

    ''' <summary>
    ''' Remittance and return files for DDA have separate screens. Both are plain openings with
    ''' value 2.
    ''' </summary>
    Private Sub mnu_Financeiro_DDA_APagar_Remessa_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_DDA_APagar_Remessa.Click
        Call CentraMDIFilho(Me, frm_Financeiro_DDA_Arquivo_Remessa, 2)
    End Sub

    ''' <summary>
    ''' Opens the DDA return-file screen with the Financeiro value 2.
    ''' </summary>
    Private Sub mnu_Financeiro_DDA_APagar_Retorno_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_DDA_APagar_Retorno.Click
        Call CentraMDIFilho(Me, frm_Financeiro_DDA_Arquivo_Retorno, 2)
    End Sub

#End Region

#Region "Financeiro - Relatorios - Duplicatas"

#Region "Financeiro - Relatorios - Duplicatas - Livros de Registro"

    ''' <summary>
    ''' Financeiro reports all use frm_Rel_Financeiro, each with its own variable. Most captions in
    ''' this group end with "Padrão" as the second caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Receber_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Receber.Click
        frm_Rel_Financeiro_Livro_Duplicatas_AReceber = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Livro_Duplicatas_AReceber, "frm_Rel_Financeiro_Livro_Duplicatas_AReceber", "Livro Registro Duplicatas a Receber", "Livro Duplicatas a Receber", "Padrão", 2)
    End Sub

    ''' <summary>
    ''' Payable register book. It differs from the receivable one by its variable, its title and its
    ''' first caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Pagar_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Pagar.Click
        frm_Rel_Financeiro_Livro_Duplicatas_APagar = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Livro_Duplicatas_APagar, "frm_Rel_Financeiro_Livro_Duplicatas_APagar", "Livro Registro Duplicatas a Pagar", "Livro Duplicatas a Pagar", "Padrão", 2)
    End Sub

#End Region

#Region "Financeiro - Relatorios - Duplicatas - Livros de Razão"

    ''' <summary>
    ''' Advance-payment ledgers use longer first captions, which include "Adiantamentos", to tell
    ''' them apart from the plain ledgers below.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Adiantamentos_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Adiantamentos.Click
        frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber_Adiantamentos = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber_Adiantamentos, "frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber_Adiantamentos", "Livro Registro Duplicatas a Receber - Adiantamentos", "Livro Duplicatas a Receber - Adiantamentos", "Padrão", 2)
    End Sub

    ''' <summary>
    ''' Payable advance ledger, with its own variable. The name string must track any rename of that
    ''' variable.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Adiantamentos_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Adiantamentos.Click
        frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar_Adiantamentos = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar_Adiantamentos, "frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar_Adiantamentos", "Livro Razão Duplicatas a Pagar - Adiantamentos", "Livro Duplicatas a Pagar - Adiantamentos", "Padrão", 2)
    End Sub

    ''' <summary>
    ''' The plain payable ledger uses the caption "Razão Duplicatas a Pagar" rather than the "Livro
    ''' ..." form used by the register books.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar.Click
        frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar, "frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar", "Livro Razão Duplicatas a Pagar", "Razão Duplicatas a Pagar", "Padrão", 2)
    End Sub

    ''' <summary>
    ''' Receivable counterpart of the previous entry, using the same caption style.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber.Click
        frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber, "frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber", "Livro Razão Duplicatas a Receber", "Razão Duplicatas a Receber", "Padrão", 2)
    End Sub

#End Region

#End Region

#Region "Financeiro - Relatorios - Moeda"
    ''' <summary>
    ''' Payables by currency report, with "Moeda" as its second caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAPagar_Moeda_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagar_Moeda.Click
        frm_Rel_Financeiro_Contas_Pagar_Moeda = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Moeda, "frm_Rel_Financeiro_Contas_Pagar_Moeda", "Relatório de Contas a Pagar Moeda", "Contas a Pagar - Moeda", "Moeda", 2)
    End Sub
#End Region

#Region "Financeiro - Extrato de Conta Corrente"
    ''' <summary>
    ''' The cash-check report is keyed by payment method. Its variable name ends in FrPagto, and
    ''' that ending must also appear in the name string.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ExtratoContaCorrente_Conferencia_Caixa_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ExtratoContaCorrente_Conferencia_Caixa.Click
        frm_Rel_Financeiro_Extrato_Conta_Corrente_Conferencia_FrPagto = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Extrato_Conta_Corrente_Conferencia_FrPagto, "frm_Rel_Financeiro_Extrato_Conta_Corrente_Conferencia_FrPagto", "Relatório de Extrato Conta Corrente por Forma de Pagamento", "Conferência Caixa", "Forma de Pagamento", 2)
    End Sub

    ''' <summary>
    ''' The layout-3 account statement uses its own variable. The captions "Extrato Conta Corrente"
    ''' and "Conta Corrente Layout 3" identify it.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout3_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout3.Click
        frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout3 = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout3, "frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout3", "Relatório de Extrato Conta Corrente Layout 3", "Extrato Conta Corrente", "Conta Corrente Layout 3", 2)
    End Sub
#End Region

#Region "Financeiro - Relatorios - Centro de Custo"
    ''' <summary>
    ''' Payables by cost centre report, paired with the receivables version further down.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAPagar_Centro_Custo_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagar_Centro_Custo.Click
        frm_Rel_Financeiro_Contas_Pagar_Centro_Custo = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Centro_Custo, "frm_Rel_Financeiro_Contas_Pagar_Centro_Custo", "Relatório de Contas a Pagar por Centro de Custo", "Contas a Pagar", "Centro de Custo", 2)
    End Sub
#End Region

#Region "Financeiro - Relatorios - Conta Gerencial"
    ''' <summary>
    ''' Payables and receivables by management account differ only in their variable, title and
    ''' first caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAPagar_Conta_Gerencial_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagar_Conta_Gerencial.Click
        frm_Rel_Financeiro_Contas_Pagar_Conta_Gerencial = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Conta_Gerencial, "frm_Rel_Financeiro_Contas_Pagar_Conta_Gerencial", "Relatório de Contas a Pagar por Conta Gerencial", "Contas a Pagar", "Conta Gerencial", 2)
    End Sub

    ''' <summary>
    ''' Receivables by management account report, with "Contas a Receber" as its first caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_Conta_Gerencial_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_Conta_Gerencial.Click
        frm_Rel_Financeiro_Contas_Receber_Conta_Gerencial = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Conta_Gerencial, "frm_Rel_Financeiro_Contas_Receber_Conta_Gerencial", "Relatório de Contas a Receber por Conta Gerencial", "Contas a Receber", "Conta Gerencial", 2)
    End Sub

    ''' <summary>
    ''' Receivables by cost centre. The second caption "Centro de Custo" separates it from the
    ''' management-account report.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_Centro_Custo_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_Centro_Custo.Click
        frm_Rel_Financeiro_Contas_Receber_Centro_Custo = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Centro_Custo, "frm_Rel_Financeiro_Contas_Receber_Centro_Custo", "Relatório de Contas a Receber por Conta Gerencial", "Contas a Receber", "Centro de Custo", 2)
    End Sub
#End Region

#Region "Financeiro - Relatorios - Pagamentos"

    ''' <summary>
    ''' Payment reports split into discounts obtained and interest paid. Each gets a new instance
    ''' per click.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Pagamentos_Descontos_Obtidos_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Pagamentos_Descontos_Obtidos.Click
        frm_Rel_Financeiro_Pagamentos_Descontos_Obtidos = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Pagamentos_Descontos_Obtidos, "frm_Rel_Financeiro_Pagamentos_Descontos_Obtidos", "Relatório de Pagamentos - Descontos", "Pagamentos", "Descontos", 2)
    End Sub

    ''' <summary>
    ''' Interest-paid report, with "Juros" as its second caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Pagamentos_Juros_Pagos_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Pagamentos_Juros_Pagos.Click
        frm_Rel_Financeiro_Pagamentos_Juros_Pagos = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Pagamentos_Juros_Pagos, "frm_Rel_Financeiro_Pagamentos_Juros_Pagos", "Relatório de Pagamentos - Juros", "Pagamentos", "Juros", 2)
    End Sub

#End Region

#Region "Financeiro - Relatorios - Recebimentos"

    ''' <summary>
    ''' Receipt reports mirror the payment ones, with discounts granted and interest received.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Recebimentos_Descontos_Concedidos_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Recebimentos_Descontos_Concedidos.Click
        frm_Rel_Financeiro_Recebimentos_Descontos_Concedidos = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Recebimentos_Descontos_Concedidos, "frm_Rel_Financeiro_Recebimentos_Descontos_Concedidos", "Relatório de Recebimentos - Descontos", "Recebimentos", "Descontos", 2)
    End Sub

    ''' <summary>
    ''' Interest-received report, with "Juros" as its second caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Recebimentos_Juros_Recebidos_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Recebimentos_Juros_Recebidos.Click
        frm_Rel_Financeiro_Recebimentos_Juros_Recebidos = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Recebimentos_Juros_Recebidos, "frm_Rel_Financeiro_Recebimentos_Juros_Recebidos", "Relatório de Recebimentos - Juros", "Recebimentos", "Juros", 2)
    End Sub

#End Region

#Region "Financeiro - Relatorios - Fluxo de Caixa Previsto"

    ''' <summary>
    ''' Projected cash flow by portfolio, model 2. The variable ends in Mod2 and the caption is
    ''' "Carteira - Mod2".
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira_Modelo2_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira_Modelo2.Click
        frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Carteira_Mod2 = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Carteira_Mod2, "frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Carteira_Mod2", "Relatório de Fluxo de Caixa Previsto por Carteira", "Fluxo de Caixa Previsto", "Carteira - Mod2", 2)
    End Sub

#End Region

#End Region

#Region "Gerenciador do Sistema"
    Private Sub HELPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HELPToolStripMenuItem.Click

    End Sub

    Private Sub mnu_GerenciadorEmpresa_Grupo_Usuarios_Click(sender As Object, e As EventArgs)

    End Sub
#End Region

#Region "Ajuda"
    Private Sub mnu_Ajuda_Ajuda_Click(sender As Object, e As EventArgs) Handles mnu_Ajuda_Ajuda.Click

        Try

            ' Looks for Ajuda.chm in the application's own directory. DirectoryPath has no
            ' trailing separator, so the backslash is added by hand. Checking first turns a
            ' missing file into a message instead of an exception.
            If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" & "Ajuda.chm") Then

                ' The message box uses the application title as its caption. No file is opened on
                ' this path.
                MsgBox("Ajuda do Sistema não Localizado!", MsgBoxStyle.Information, My.Application.Info.Title)

            Else
                ' Process.Start gets the .chm path itself, not a viewer program, so the file opens
                ' in whatever application the system associates with that extension.
                Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\" & "Ajuda.chm")

            End If

        Catch ex As Exception
            ' Any exception, such as a failure starting the viewer, goes to Trata_Erros. It
            ' receives the message, a line naming this method through reflection, and this form's
            ' name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub mnu_Ajuda_Blog_Mivorio_Click(sender As Object, e As EventArgs) Handles mnu_Ajuda_Blog_Mivorio.Click

        ' This entry sets up the form itself instead of calling CentraMDIFilho. MdiParent must be
        ' set before Show so the page opens inside the main window. frm_Pagina_Mivorio is used
        ' without New, so each click acts on the same reference.
        frm_Pagina_Mivorio.MdiParent = Me
        ' AutoScroll adds scroll bars when the page content is larger than the child window.
        frm_Pagina_Mivorio.AutoScroll = True
        ' KeyPreview makes the form receive key events before its focused control does.
        frm_Pagina_Mivorio.KeyPreview = True
        ' A maximized MDI child fills the parent's client area.
        frm_Pagina_Mivorio.WindowState = FormWindowState.Maximized
        ' Show is modeless, so the handler returns at once and the page stays open alongside other
        ' children.
        frm_Pagina_Mivorio.Show()

    End Sub
#End Region

#Region "Nota Fiscal"

    ''' <summary>
    ''' Nota Fiscal entries pass 7 as the trailing argument.
    ''' </summary>
    Private Sub mnu_NFE_Consulta_Relacao_Documentos_Destinados_Click(sender As Object, e As EventArgs) Handles mnu_NFE_Consulta_Relacao_Documentos_Destinados.Click
        Call CentraMDIFilho(Me, frm_NFe_Consulta_Documentos_Destinados, 7)
    End Sub

#Region "Nota Fiscal - Cadastros - WebServices"

    Private Sub mnu_NFE_WebServices_Click(sender As Object, e As EventArgs) Handles mnu_NFE_WebServices.Click
        ' Compares the last four characters of the st_Versao_NFE label. For example, "NF-e 4.00"
        ' gives "4.00" and is blocked, "NF-e 3.10" gives "3.10" and proceeds, and an empty label
        ' gives "" and also proceeds.
        If Microsoft.VisualBasic.Right(st_Versao_NFE.Text, 4) = "4.00" Then
            MsgBox("Cadastro de WebService desabilitado para a versão 4.00 da NF-e.", MsgBoxStyle.Information)
            ' Leaving here means CentraMDIFilho is never reached when the label shows 4.00.
            Exit Sub
        End If
        Call CentraMDIFilho(Me, frm_NFe_WebServices, 7)
    End Sub

#End Region

    Private Sub mnu_NFE_Importar_XML_NFe_Click(sender As Object, e As EventArgs) Handles mnu_NFE_Importar_XML_NFe.Click
        ' Opens the NF-e XML import screen with the Nota Fiscal value 7.
        Call CentraMDIFilho(Me, frm_Importar_NFe, 7)
    End Sub
    Private Sub mnu_NFE_Manifestacao_Destinatario_Click(sender As Object, e As EventArgs) Handles mnu_NFE_Manifestacao_Destinatario.Click
        ' Stores this form's Name in frm_Nome before opening the screen. The order matters if the
        ' opened form reads frm_Nome while it is set up.
        frm_Nome = Me.Name
        Call CentraMDIFilho(Me, frm_NFE_Manifesto_Destinatario, 7)
    End Sub
#End Region

#Region "NFe"

#Region "NFe - Relatorios - Status"
    Private Sub mnu_NFe_Relatorios_Status_Click(sender As Object, e As EventArgs) Handles mnu_NFe_Relatorios_Status.Click
        ' Although this sits in the NFe area, it passes 1 rather than the 7 used by the Nota
        ' Fiscal entries. Each click creates a new frm_Rel_NFe instance.
        frm_Rel_NFe_Status = New frm_Rel_NFe
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_NFe_Status, "frm_Rel_NFe_Status", "Relatório de NF-e por Status", "NF-e", "Status", 1)
    End Sub
#End Region

#End Region

#End Region

End Class
