' Connects the main MDI window's menu items, and one button, to the screens they open. Plain
' screens go through CentraMDIFilho with this form, the target form and a trailing number. Report
' screens follow a different path: a new instance is first stored in one of the Shared fields
' below, then passed to CentraMDIFilho_Relatorio together with that field's name as a string, a
' window title, two short labels and the trailing number. Import and export screens are opened by
' name through Get_Exportacao_Arquivos. A few handlers set shared values such as frm_Nome or
' frm_Chamou before opening a screen, and that order must be kept.
Imports dalroLor.cb_Rel_Lista_Vendas
Imports dalroLor.cb_Rel_Faturamento_Detalhes_Itens
Imports nMivorio.TabOrder
Imports ADODB
Imports nqs_cls_clientes

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each Shared field holds the report window most recently created by one menu entry. There is
    ''' one reference per field for the whole application, not one per frm_Principal instance. Every
    ''' click replaces the reference with a new form, so earlier windows are no longer reachable
    ''' through the field.
    ''' </summary>
    Public Shared frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Com_e_Sem_Movimento As frm_Rel_Faturamento
    Public Shared frm_Rel_Contabil_Razao As frm_Rel_Contabil
    ''' <summary>
    ''' Both fiscal report fields share the type frm_Rel_Fiscal. The type alone does not say which
    ''' report a window is; the field-name string passed with it in the handlers does.
    ''' </summary>
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_Impostos_Previstos As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_Ressarcimento_ICMSST As frm_Rel_Fiscal
    ''' <summary>
    ''' These four fields are all frm_Rel_Compras instances. Their handlers differ only in the name,
    ''' title and labels they pass, and each passes 4 as the trailing number.
    ''' </summary>
    Public Shared frm_Rel_Compras_Listagem_Seguradora As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Numeros_Serie As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Impostos_Por_Produto As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Lotes As frm_Rel_Compras
    ''' <summary>
    ''' These seventeen fields all hold frm_Rel_Financeiro instances, so the field-name string
    ''' passed to CentraMDIFilho_Relatorio is the only thing that tells one financial report apart
    ''' from another.
    ''' </summary>
    Public Shared frm_Rel_Financeiro_Extrato_Bancario_Data_Lancamento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Extrato_Bancario_Conta_Corrente As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Tipo_Entidade As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Posicao_Tipo_Entidade As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Juros_Fornecedor As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Data_Emissao As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Data_Lancamento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Tipo_Entidade As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Posicao_Tipo_Entidade As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Carteira As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Extrato_Conta_Corrente_Carteira As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Extrato_Conta_Corrente_Forma_Pagamento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Pagamentos_Moeda As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Pagamentos_Recebimentos_Cliente As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Pagamentos_Recebimentos_Data As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Recebimentos_Moeda As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Recebimentos_Conta_Contabil As frm_Rel_Financeiro
    ''' <summary>
    ''' These five fields share frm_Rel_Materiais. Four of their handlers pass 3 as the trailing
    ''' number; the Agrotóxico handler passes 1.
    ''' </summary>
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_Custo_Final As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Agrotoxico As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Cadastros_Tabela_Preco_FrPagto As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Cadastros_Tabela_Preco_Marca As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Cadastros_Tabela_Preco_SubGrupo As frm_Rel_Materiais
    ''' <summary>
    ''' The NF-e report fields share frm_Rel_NFe, and both of their handlers pass 1.
    ''' </summary>
    Public Shared frm_Rel_NFe_Inutilizadas As frm_Rel_NFe
    Public Shared frm_Rel_Carta_Correcao As frm_Rel_NFe

    ''' <summary>
    ''' Opens the price-table form for consultation. The steps run in a fixed order: close the form,
    ''' set frm_Nome, set the caption, then show it. Because the close comes first, an instance
    ''' already open, possibly in maintenance mode, is shut before the new mode is set. The
    ''' Faturamento consultation handler below repeats these exact steps, so a change to one should
    ''' be copied to the other.
    ''' </summary>
    Private Sub mnu_Estoque_TabelaDePrecos_ConsultaTabelaDePreco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Estoque_TabelaDePrecos_ConsultaTabelaDePreco.Click
  
        frm_Tabela_Precos_Manutencao.Close()
        ' When this form's Name is frm_Principal, the value becomes frm_Principal_Consulta. The
        ' suffix is what separates this path from the _Manutencao value set by the maintenance
        ' handler.
        frm_Nome = Me.Name & "_Consulta"
        ' The caption is set only on the consultation paths. The maintenance handler leaves Text
        ' as it is.
        frm_Tabela_Precos_Manutencao.Text = "Consulta Tabela de Preços"
        CentraMDIFilho(Me, frm_Tabela_Precos_Manutencao, 3)

    End Sub

    ''' <summary>
    ''' Does not open a child window; the address is handed to the operating system instead.
    ''' </summary>
    Private Sub mnu_Ajuda_Homologacoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Ajuda_Homologacoes.Click

        ' Process.Start with a single string asks the system to open the address, so the page
        ' appears in whatever application handles web addresses rather than inside this MDI
        ' window.
        System.Diagnostics.Process.Start("http://www.erp-vendor.example/novidades_homologacao.html")

    End Sub

    Private Sub mnu_Financeiro_ImpressaoColetivaDeDuplicatas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Financeiro_ImpressaoColetivaDeDuplicatas.Click

        ' Every Financeiro handler in this class that opens a screen through CentraMDIFilho or
        ' CentraMDIFilho_Relatorio passes 2 as the trailing number. A new Financeiro entry should
        ' match that.
        CentraMDIFilho(Me, frm_Financeiro_Impressao_Coletiva_Duplicata, 2)

    End Sub

    ''' <summary>
    ''' A new frm_Rel_Financeiro is built on each click before being shown. The string argument
    ''' repeats the field name exactly, the title follows, and the next two texts are short labels.
    ''' Data de Emissão and the following Data de Lançamento handler differ only in these strings.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAPagar_DataDeEmissao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagar_DataDeEmissao.Click

        ' Assigning before the call matters: CentraMDIFilho_Relatorio receives the new instance
        ' held by the field, not a window from an earlier click.
        frm_Rel_Financeiro_Contas_Pagar_Data_Emissao = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Data_Emissao, "frm_Rel_Financeiro_Contas_Pagar_Data_Emissao", "Relatório de Contas a Pagar Data de Emissão", "Contas a Pagar", "Data de Emissão", 2)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_ContasAPagar_DataDeLancamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagar_DataDeLancamento.Click

        frm_Rel_Financeiro_Contas_Pagar_Data_Lancamento = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Data_Lancamento, "frm_Rel_Financeiro_Contas_Pagar_Data_Lancamento", "Relatório de Contas a Pagar Data de Lançamento", "Contas a Pagar", "Data de Lançamento", 2)

    End Sub

    Private Sub mnu_Estoque_ProdutosEmPromocao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Estoque_ProdutosEmPromocao.Click

        ' Passes 3, as the other Estoque screens opened through CentraMDIFilho do.
        CentraMDIFilho(Me, frm_Materiais_Promocao, 3)

    End Sub

    Private Sub mnu_Estoque_ConferenciaDeEntregaPDV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Estoque_ConferenciaDeEntregaPDV.Click

        CentraMDIFilho(Me, frm_PDV_Conferencia_Entrega, 3)

    End Sub

    Private Sub mnu_Administracao_EnviarEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Administracao_EnviarEmail.Click

        ' frm_Chamou is a shared value set before the screen opens, so frm_Email sees
        ' "enviar_Email" already in place when it is shown.
        frm_Chamou = "enviar_Email"
        ' Unlike CentraMDIFilho, this call gets neither the parent form nor a trailing number,
        ' only the form to show.
        Centra_Pesquisa_Sem_Maximizar(frm_Email)

    End Sub

    Private Sub mnu_Estoque_Cadastros_TipoDeEmbalagem_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Cadastros_TipoDeEmbalagem.Click

        CentraMDIFilho(Me, frm_Tipo_Embalagem, 3)

    End Sub

    Private Sub mnu_Faturamento_Cadastros_Funcoes_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Cadastros_Funcoes.Click

        ' Faturamento screens in this class pass 1, except the price-table cadastro, which passes
        ' 0, and the price-table consultation and maintenance screens, which pass 3.
        CentraMDIFilho(Me, frm_Funcao, 1)

    End Sub

    Private Sub mnu_Faturamento_Pedidos_Faturamento_Agrupado_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Pedidos_Faturamento_Agrupado.Click

        CentraMDIFilho(Me, frm_Pedidos_Faturamento_Agrupado, 1)

    End Sub

    Private Sub mnu_Estoque_GradeTributaria_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_GradeTributaria.Click

        CentraMDIFilho(Me, frm_Grade_Tributaria, 3)

    End Sub

    ''' <summary>
    ''' Passes 2 like the other Financeiro screens, even though it sits under a database submenu.
    ''' </summary>
    Private Sub mnu_Financeiro_BancoDeDados_RecalculaLancamentosFinanceiros_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_BancoDeDados_RecalculaLancamentosFinanceiros.Click

        CentraMDIFilho(Me, frm_Recalcula_Lancamentos_Financeiros, 2)

    End Sub

    ''' <summary>
    ''' The Handles clause, not the name, decides the wiring: despite the btn_ prefix, this runs
    ''' when the menu item mnu_Arquivos_Importar_SPEDFiscal is clicked.
    ''' </summary>
    Private Sub btn_ImportarSPEDFiscal_Click(sender As Object, e As EventArgs) Handles mnu_Arquivos_Importar_SPEDFiscal.Click

        ' Import screens are selected by a form-name string rather than by a form reference. The
        ' string must match what Get_Exportacao_Arquivos recognises. Every call in this class
        ' passes True as the second argument.
        Get_Exportacao_Arquivos("frm_Importar_SPED", True)

    End Sub

    Private Sub mnu_Compras_Relatorios_Compras_Lotes_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_Lotes.Click

        ' Compras reports and the Compras configuration screen all pass 4 as the trailing number.
        frm_Rel_Compras_Lotes = New frm_Rel_Compras
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Lotes, "frm_Rel_Compras_Lotes", "Relatório de Compras por Lotes", "Compras", "Lotes", 4)

    End Sub

    Private Sub mnu_Faturamento_Cadastro_TabelaDePrecos_Cadastro_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastro_TabelaDePrecos_Cadastro.Click

        ' The only call in this class that passes 0 as the trailing number.
        CentraMDIFilho(Me, frm_Tabela_Precos, 0)

    End Sub

    Private Sub mnu_Faturamento_Cadastro_TabelaDePrecos_ConsultaTabelaDePreco_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastro_TabelaDePrecos_ConsultaTabelaDePreco.Click

        ' The close, frm_Nome and caption steps must stay in this order, as explained for the
        ' Estoque consultation handler above.
        frm_Tabela_Precos_Manutencao.Close()
        frm_Nome = Me.Name & "_Consulta"
        frm_Tabela_Precos_Manutencao.Text = "Consulta Tabela de Preços"
        CentraMDIFilho(Me, frm_Tabela_Precos_Manutencao, 3)

    End Sub

    Private Sub mnu_Faturamento_Cadastro_TabelaDePrecos_ManutençãoDeDados_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastro_TabelaDePrecos_ManutençãoDeDados.Click

        ' Sets only frm_Nome, with the _Manutencao suffix. The form is neither closed first nor
        ' given a new caption, so any Text set earlier by a consultation click is left in place.
        frm_Nome = Me.Name & "_Manutencao"
        CentraMDIFilho(Me, frm_Tabela_Precos_Manutencao, 3)

    End Sub

    Private Sub mnu_Financeiro_Importacoes_Extrato_Banco_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Importacoes_Extrato_Banco.Click

        ' Bank-statement import goes through Get_Exportacao_Arquivos by name, while the statement
        ' screen under Conciliação is opened with CentraMDIFilho.
        Get_Exportacao_Arquivos("frm_Importar_Extrato_Bancario", True)

    End Sub

    Private Sub mnu_Arquivos_Importar_Cotepe_Click(sender As Object, e As EventArgs) Handles mnu_Arquivos_Importar_Cotepe.Click

        Get_Exportacao_Arquivos("frm_Importar_Arquivo_MFD_PDV_Cotepe", True)

    End Sub

    Private Sub mnu_Contabilidade_CME_Duplicar_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_CME_Duplicar.Click

        ' Passes 6, the same number as the Contabilidade reports opened through
        ' CentraMDIFilho_Relatorio.
        CentraMDIFilho(Me, frm_CME_Duplicar, 6)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_Pagamentos_Moeda_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Pagamentos_Moeda.Click

        ' The Pagamentos and Recebimentos by Moeda reports share the last label "Moeda" and differ
        ' in title, field name and first label.
        frm_Rel_Financeiro_Pagamentos_Moeda = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Pagamentos_Moeda, "frm_Rel_Financeiro_Pagamentos_Moeda", "Relatório de Pagamentos por Moeda", "Pagamentos", "Moeda", 2)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_Recebimentos_Moeda_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Recebimentos_Moeda.Click

        frm_Rel_Financeiro_Recebimentos_Moeda = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Recebimentos_Moeda, "frm_Rel_Financeiro_Recebimentos_Moeda", "Relatório de Recebimentos por Moeda", "Recebimentos", "Moeda", 2)

    End Sub

    Private Sub mnu_Estoque_Contagem_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Contagem.Click

        ' Stock counting screen, opened with the Estoque number 3.
        CentraMDIFilho(Me, frm_Materiais_Contagem_Estoque, 3)

    End Sub

    Private Sub mnu_Estoque_Relatorios_Cadastros_Agrotoxicos_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Relatorios_Cadastros_Agrotoxicos.Click

        ' Passes 1, where the other Estoque report handlers pass 3; a caller copying this handler
        ' as a template should check which number it needs.
        frm_Rel_Materiais_Agrotoxico = New frm_Rel_Materiais
        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Agrotoxico, "frm_Rel_Materiais_Agrotoxico", "Relatório de Cadastro de Agrotóxico", "Cadastros", "Agrotóxico", 1)

    End Sub

    Private Sub mnu_Estoque_Cadastros_Medidas_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_Medidas.Click

        CentraMDIFilho(Me, frm_Materiais_Medidas, 3)

    End Sub

    Private Sub mnu_Compras_Relatorios_Compras_NumerosDeSerie_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_NumerosDeSerie.Click

        ' The two labels are "Compras" and "Números de Série". Only the title and these strings
        ' distinguish this report from the other frm_Rel_Compras reports.
        frm_Rel_Compras_Numeros_Serie = New frm_Rel_Compras
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Numeros_Serie, "frm_Rel_Compras_Numeros_Serie", "Relatório de Compras por Números de Série", "Compras", "Números de Série", 4)

    End Sub

    Private Sub mnu_Estoque_Relatorios_TabelaDePrecos_FormaDePagamento_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Relatorios_TabelaDePrecos_FormaDePagamento.Click

        ' The three price-table reports share the first label "Tabela Preço" and the number 3.
        ' They differ in field name, title and the grouping label: forma de pagamento, marca or
        ' sub-grupo.
        frm_Rel_Materiais_Cadastros_Tabela_Preco_FrPagto = New frm_Rel_Materiais
        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Cadastros_Tabela_Preco_FrPagto, "frm_Rel_Materiais_Cadastros_Tabela_Preco_FrPagto", "Relatório de Tabela de Preços por Forma de Pagamento", "Tabela Preço", "Forma de Pagamento", 3)

    End Sub

    Private Sub mnu_Estoque_Relatorios_TabelaDePrecos_Marca_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Relatorios_TabelaDePrecos_Marca.Click

        frm_Rel_Materiais_Cadastros_Tabela_Preco_Marca = New frm_Rel_Materiais
        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Cadastros_Tabela_Preco_Marca, "frm_Rel_Materiais_Cadastros_Tabela_Preco_Marca", "Relatório de Tabela de Preços por Marca", "Tabela Preço", "Marca", 3)

    End Sub

    Private Sub mnu_Estoque_Relatorios_TabelaDePrecos_SubGrupo_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Relatorios_TabelaDePrecos_SubGrupo.Click

        frm_Rel_Materiais_Cadastros_Tabela_Preco_SubGrupo = New frm_Rel_Materiais
        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Cadastros_Tabela_Preco_SubGrupo, "frm_Rel_Materiais_Cadastros_Tabela_Preco_SubGrupo", "Relatório de Tabela de Preços por Sub-Grupo", "Tabela Preço", "Sub-Grupo", 3)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira.Click

        ' The first label here is "Fluxo de Caixa Previsto", while the two Extrato Conta Corrente
        ' reports below also use "Carteira" as their last label. Only the field-name string
        ' separates these windows reliably.
        frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Carteira = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Carteira, "frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Carteira", "Relatório de Fluxo de Caixa Previsto por Carteira", "Fluxo de Caixa Previsto", "Carteira", 2)

    End Sub

    Private Sub mnu_Faturamento_Cadastros_Status_ST_Ordem_Servico_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Status_ST_Ordem_Servico.Click

        ' Service-order status cadastro, opened with the Faturamento number 1.
        CentraMDIFilho(Me, frm_Status_Ordem_Servico, 1)

    End Sub

    Private Sub mnu_Arquivos_ExportarRPSNFSe_Click(sender As Object, e As EventArgs) Handles mnu_Arquivos_ExportarRPSNFSe.Click

        ' Exports are routed through the same Get_Exportacao_Arquivos call as imports, with the
        ' screen named by string.
        Get_Exportacao_Arquivos("frm_Exportar_RPS", True)

    End Sub

    Private Sub mnu_Faturamento_OS_Configuracoes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_OS_Configuracoes.Click

        ' The service-order, budget and pre-sale configuration screens all pass 1, the same number
        ' as the other Faturamento screens.
        CentraMDIFilho(Me, frm_Ordem_Servico_Configuracoes, 1)

    End Sub

    Private Sub mnu_Financeiro_Importacoes_SitefCartoes_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Importacoes_SitefCartoes.Click

        ' Card-transaction import, selected by the name frm_Importar_Sitef.
        Get_Exportacao_Arquivos("frm_Importar_Sitef", True)

    End Sub

    Private Sub mnu_Faturamento_Orcamentos_Emissao_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Orcamentos_Emissao.Click

        CentraMDIFilho(Me, frm_Orcamentos, 1)

    End Sub

    Private Sub mnu_Faturamento_Orcamentos_Configuracoes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Orcamentos_Configuracoes.Click

        CentraMDIFilho(Me, frm_Orcamentos_Configuracoes, 1)

    End Sub

    Private Sub mnu_Faturamento_PreVenda_Configuracoes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_PreVenda_Configuracoes.Click

        CentraMDIFilho(Me, frm_PreVenda_Configuracoes, 1)

    End Sub

    Private Sub mnu_Compras_Relatorios_Compras_Impostos_Por_Produto_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_Impostos_Por_Produto.Click

        frm_Rel_Compras_Impostos_Por_Produto = New frm_Rel_Compras
        ' The last label is "Impostos - Por Produto". The field name and title must match this
        ' handler's own field, since all four Compras fields share one type.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Impostos_Por_Produto, "frm_Rel_Compras_Impostos_Por_Produto", "Relatório de Compras Impostos Por Produto", "Compras", "Impostos - Por Produto", 4)

    End Sub

    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Impostos_Previstos_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Impostos_Previstos.Click

        frm_Rel_Fiscal_Entradas_Saidas_Impostos_Previstos = New frm_Rel_Fiscal
        ' Contabilidade fiscal and accounting reports pass 6. The labels here are "Entradas e
        ' Saidas" and "Impostos Previstos".
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_Impostos_Previstos, "frm_Rel_Fiscal_Entradas_Saidas_Impostos_Previstos", "Relatório Fiscal de Entradas x Saídas - Impostos Previstos", "Entradas e Saidas", "Impostos Previstos", 6)

    End Sub

    Private Sub mnu_Compras_Relatorios_Compras_ListagemSeguradora_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_ListagemSeguradora.Click

        frm_Rel_Compras_Listagem_Seguradora = New frm_Rel_Compras
        ' Same pattern as the other Compras reports: a fresh instance, the field name as a string,
        ' the title, two labels and 4.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Listagem_Seguradora, "frm_Rel_Compras_Listagem_Seguradora", "Relatório de Compras Listagem Seguradora", "Compras", "Listagem Seguradora", 4)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_Recebimentos_ContaContabil_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Recebimentos_ContaContabil.Click

        frm_Rel_Financeiro_Recebimentos_Conta_Contabil = New frm_Rel_Financeiro
        ' Reuses the first label "Recebimentos" from the Moeda report; the grouping label "Conta
        ' Contábil" and the field name tell them apart.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Recebimentos_Conta_Contabil, "frm_Rel_Financeiro_Recebimentos_Conta_Contabil", "Relatório de Recebimentos por Conta Contábil", "Recebimentos", "Conta Contábil", 2)

    End Sub

    ''' <summary>
    ''' This handler is wired to a designer-named ToolStripMenuItem rather than an mnu_ item, so it
    ''' can be found by its Handles clause rather than by menu path.
    ''' </summary>
    Private Sub ClientesComMovimentoXSemMovimentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClientesComMovimentoXSemMovimentoToolStripMenuItem.Click

        frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Com_e_Sem_Movimento = New frm_Rel_Faturamento
        ' The longest field name in the class is repeated exactly as the string argument. A rename
        ' of the field must also update this string.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Com_e_Sem_Movimento, "frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Com_e_Sem_Movimento", "Relatório de Faturamento Clientes Com e Sem Movimentação", "Histórico de Movimentação", "Entidade - Com Movimento X Sem Movimento", 1)

    End Sub

    Private Sub mnu_NFe_Relatorios_Inutilizadas_Click(sender As Object, e As EventArgs) Handles mnu_NFe_Relatorios_Inutilizadas.Click

        frm_Rel_NFe_Inutilizadas = New frm_Rel_NFe
        ' NF-e reports pass 1. Inutilizadas and Carta Correção share the first label "NF-e".
        CentraMDIFilho_Relatorio(Me, frm_Rel_NFe_Inutilizadas, "frm_Rel_NFe_Inutilizadas", "Relatório de Inutilização de NF-e", "NF-e", "Inutilizadas", 1)

    End Sub

    ''' <summary>
    ''' Wired to mnu_Carta_Correcao even though the method name suggests a Relatórios submenu item.
    ''' </summary>
    Private Sub mnu_NFe_Relatorios_Carta_Correcao_Click(sender As Object, e As EventArgs) Handles mnu_Carta_Correcao.Click

        frm_Rel_Carta_Correcao = New frm_Rel_NFe
        CentraMDIFilho_Relatorio(Me, frm_Rel_Carta_Correcao, "frm_Rel_Carta_Correcao", "Relatório de Cartas de Correção", "NF-e", "Carta Correção", 1)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_ContasAPagar_TipoDeEntidade_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagar_TipoDeEntidade.Click

        frm_Rel_Financeiro_Contas_Pagar_Tipo_Entidade = New frm_Rel_Financeiro
        ' The four Tipo de Entidade reports, two for paying and two for receiving, all use the
        ' last label "Tipo Entidade". Their first labels add " - Posição" for the position
        ' variants.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Tipo_Entidade, "frm_Rel_Financeiro_Contas_Pagar_Tipo_Entidade", "Relatório de Contas a Pagar por Tipo de Entidade", "Contas a Pagar", "Tipo Entidade", 2)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_ContasAPagarPosicao_TipoDeEntidade_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagarPosicao_TipoDeEntidade.Click

        frm_Rel_Financeiro_Contas_Pagar_Posicao_Tipo_Entidade = New frm_Rel_Financeiro
        ' The position variant differs from the plain Contas a Pagar report only in field, title
        ' and first label.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Posicao_Tipo_Entidade, "frm_Rel_Financeiro_Contas_Pagar_Posicao_Tipo_Entidade", "Relatório de Posição Contas a Pagar por Tipo de Entidade", "Contas a Pagar - Posição", "Tipo Entidade", 2)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_TipoDeEntidade_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_TipoDeEntidade.Click

        frm_Rel_Financeiro_Contas_Receber_Tipo_Entidade = New frm_Rel_Financeiro
        ' Same as the paying report, with "Contas a Receber" as the first label.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Tipo_Entidade, "frm_Rel_Financeiro_Contas_Receber_Tipo_Entidade", "Relatório de Contas a Receber por Tipo de Entidade", "Contas a Receber", "Tipo Entidade", 2)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_ContasAReceberPosicao_TipoDeEntidade_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceberPosicao_TipoDeEntidade.Click

        frm_Rel_Financeiro_Contas_Receber_Posicao_Tipo_Entidade = New frm_Rel_Financeiro
        ' Position variant of Contas a Receber by entity type.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Posicao_Tipo_Entidade, "frm_Rel_Financeiro_Contas_Receber_Posicao_Tipo_Entidade", "Relatório de Posição Contas a Receber por Tipo de Entidade", "Contas a Receber - Posição", "Tipo Entidade", 2)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_ExtratoContaCorrente_FormaPagamento_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ExtratoContaCorrente_FormaPagamento.Click

        frm_Rel_Financeiro_Extrato_Conta_Corrente_Forma_Pagamento = New frm_Rel_Financeiro
        ' The first of two Extrato Conta Corrente reports; this one groups by "Forma de
        ' Pagamento".
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Extrato_Conta_Corrente_Forma_Pagamento, "frm_Rel_Financeiro_Extrato_Conta_Corrente_Forma_Pagamento", "Relatório de Extrato Conta Corrente por Forma de Pagamento", "Extrato Conta Corrente", "Forma de Pagamento", 2)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_ExtratoContaCorrente_Carteira_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ExtratoContaCorrente_Carteira.Click

        frm_Rel_Financeiro_Extrato_Conta_Corrente_Carteira = New frm_Rel_Financeiro
        ' The second Extrato Conta Corrente report; this one groups by "Carteira".
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Extrato_Conta_Corrente_Carteira, "frm_Rel_Financeiro_Extrato_Conta_Corrente_Carteira", "Relatório de Extrato Conta Corrente por Carteira", "Extrato Conta Corrente", "Carteira", 2)

    End Sub

    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Razao_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Razao.Click

        frm_Rel_Contabil_Razao = New frm_Rel_Contabil
        ' The ledger report uses the short labels "Razão" and "Conta" with the Contabilidade
        ' number 6.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Razao, "frm_Rel_Contabil_Razao", "Relatório Razão Contábil", "Razão", "Conta", 6)

    End Sub

    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_CustoFinal_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_CustoFinal.Click

        frm_Rel_Materiais_Estoque_Movimentacao_Custo_Final = New frm_Rel_Materiais
        ' The stock movement report passes 3 like the other Estoque reports, except Agrotóxico.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_Custo_Final, "frm_Rel_Materiais_Estoque_Movimentacao_Custo_Final", "Relatório de Estoque Movimentação Custo Final", "Estoque Movimentação", "Custo Final", 3)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Cliente_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Cliente.Click

        frm_Rel_Financeiro_Pagamentos_Recebimentos_Cliente = New frm_Rel_Financeiro
        ' This handler and the next pass the same title and the same first label. Only the last
        ' label, "Cliente" or "Data", and the field name tell the two windows apart.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Pagamentos_Recebimentos_Cliente, "frm_Rel_Financeiro_Pagamentos_Recebimentos_Cliente", "Relatório de Pagamentos / Recebimentos", "Pgtos. Receb.", "Cliente", 2)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Data_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Data.Click

        frm_Rel_Financeiro_Pagamentos_Recebimentos_Data = New frm_Rel_Financeiro
        ' Grouping by "Data" rather than "Cliente".
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Pagamentos_Recebimentos_Data, "frm_Rel_Financeiro_Pagamentos_Recebimentos_Data", "Relatório de Pagamentos / Recebimentos", "Pgtos. Receb.", "Data", 2)

    End Sub

    Private Sub mnu_Estoque_Estoque_Minimo_Filial_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Estoque_Minimo_Filial.Click

        ' Minimum stock per branch screen, with the Estoque number 3.
        CentraMDIFilho(Me, frm_Materiais_Estoque_Minimo_Filial, 3)

    End Sub

    Private Sub mnu_NFE_Motivos_Cancelamento_Click(sender As Object, e As EventArgs) Handles mnu_NFE_Motivos_Cancelamento.Click

        ' The only plain screen in this class opened with 7.
        CentraMDIFilho(Me, frm_NFe_Motivos_Cancelamento, 7)

    End Sub

    Private Sub mnu_Contabilidade_Relatorios_Fiscais_RessarcimentoICMSST_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_RessarcimentoICMSST.Click

        frm_Rel_Fiscal_Entradas_Saidas_Ressarcimento_ICMSST = New frm_Rel_Fiscal
        ' Passes 6 like the other Contabilidade entries. Its first label is "Saidas" alone, where
        ' the Impostos Previstos report uses "Entradas e Saidas".
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_Ressarcimento_ICMSST, "frm_Rel_Fiscal_Entradas_Saidas_Ressarcimento_ICMSST", "Relatório Fiscal de Ressarcimento ICMS ST", "Saidas", "Ressarcimento ICMS ST", 6)

    End Sub

    Private Sub mnu_Administracao_ConfiguracoesPadrao_Click(sender As Object, e As EventArgs) Handles mnu_Administracao_ConfiguracoesPadrao.Click

        ' Administração screens opened through CentraMDIFilho pass 8; the Contrato Venda
        ' configuration below does too.
        CentraMDIFilho(Me, frm_Configuracao_Padrao_Sistema, 8)

    End Sub

    Private Sub mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Normal_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Normal.Click

        ' The three Conciliação Financeira entries each open a different form and all pass 2.
        CentraMDIFilho(Me, frm_Financeiro_Conciliacao, 2)

    End Sub

    Private Sub mnu_Financeiro_ConciliacaoFinanceira_ExtratoBancario_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_ConciliacaoFinanceira_ExtratoBancario.Click

        CentraMDIFilho(Me, frm_Financeiro_Extrato_Bancario, 2)

    End Sub

    Private Sub mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Manual_Extrato_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Manual_Extrato.Click

        CentraMDIFilho(Me, frm_Financeiro_Conciliacao_Extrato_Manual, 2)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_Extrato_Bancario_Data_Lancamento_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Extrato_Bancario_Data_Lancamento.Click

        frm_Rel_Financeiro_Extrato_Bancario_Data_Lancamento = New frm_Rel_Financeiro
        ' The two Extrato Bancário reports share the first label and differ by "Data" or "Conta
        ' Corrente".
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Extrato_Bancario_Data_Lancamento, "frm_Rel_Financeiro_Extrato_Bancario_Data_Lancamento", "Relatório de Extrato Bancário por Data", "Extrato Bancário", "Data", 2)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_Extrato_Bancario_ContaCorrente_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Extrato_Bancario_ContaCorrente.Click

        frm_Rel_Financeiro_Extrato_Bancario_Conta_Corrente = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Extrato_Bancario_Conta_Corrente, "frm_Rel_Financeiro_Extrato_Bancario_Conta_Corrente", "Relatório de Extrato Bancário por Conta Corrente", "Extrato Bancário", "Conta Corrente", 2)

    End Sub

    Private Sub mnu_Financeiro_Relatorios_ContasAPagar_Juros_Fornecedor_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagar_Juros_Fornecedor.Click

        frm_Rel_Financeiro_Contas_Pagar_Juros_Fornecedor = New frm_Rel_Financeiro
        ' The first label "Contas a Pagar - Juros" is distinct from the other Contas a Pagar
        ' reports; the grouping label is "Fornecedor".
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Juros_Fornecedor, "frm_Rel_Financeiro_Contas_Pagar_Juros_Fornecedor", "Relatório de Contas a Pagar Juros - Fornecedor", "Contas a Pagar - Juros", "Fornecedor", 2)

    End Sub

    Private Sub mnu_Compras_Configuracoes_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Configuracoes.Click

        ' Passes 4, consistent with the Compras reports.
        CentraMDIFilho(Me, frm_Compras_Configuracoes, 4)

    End Sub

    Private Sub mnu_Faturamento_Cadastros_PDV_ReducaoZ_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_PDV_ReducaoZ.Click

        ' The four PDV cadastro screens under Faturamento all pass 1.
        CentraMDIFilho(Me, frm_PDV_ReducaoZ, 1)

    End Sub

    Private Sub mnu_Faturamento_Cadastros_PDV_Fechamento_Caixa_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_PDV_Fechamento_Caixa.Click

        CentraMDIFilho(Me, frm_PDV_Cadastro_Fechamento_Caixa, 1)

    End Sub

    Private Sub mnu_Faturamento_Cadastros_PDV_ImpressorasFiscais_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_PDV_ImpressorasFiscais.Click

        CentraMDIFilho(Me, frm_PDV_Impressoras, 1)

    End Sub

    Private Sub mnu_Faturamento_Cadastros_PDV_Configuracoes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_PDV_Configuracoes.Click

        CentraMDIFilho(Me, frm_PDV_Configuracoes, 1)

    End Sub

    Private Sub mnu_Arquivos_Importar_Dados_Click(sender As Object, e As EventArgs) Handles mnu_Arquivos_Importar_Dados.Click

        ' Generic data import, selected by the name frm_Importar_Dados.
        Get_Exportacao_Arquivos("frm_Importar_Dados", True)

    End Sub

    Private Sub mnu_Financeiro_Cadastros_Convenios_Instrucoes_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cadastros_Convenios_Instrucoes.Click

        ' Bank-slip agreement instructions, opened with the Financeiro number 2.
        CentraMDIFilho(Me, frm_Financeiro_Boletos_Intrucoes, 2)

    End Sub

    Private Sub mnu_Administracao_Configuracoes_Contrato_Venda_Click(sender As Object, e As EventArgs) Handles mnu_Administracao_Configuracoes_Contrato_Venda.Click

        ' Passes 8 like the default-configuration screen.
        CentraMDIFilho(Me, frm_Contrato_Venda_Padrao, 8)

    End Sub

    Private Sub btn_Orcamento_Click(sender As Object, e As EventArgs) Handles btn_Orcamento.Click

        ' Unlike every other handler here, this one passes only a number to Get_Tela_Padrao, with
        ' no form or name. The number 1 is the same value the Faturamento screens pass to
        ' CentraMDIFilho.
        Get_Tela_Padrao(1)

    End Sub

End Class
