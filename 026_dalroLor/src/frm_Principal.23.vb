' Handles clicks on the main MDI form's menu items, and most handlers only open a child window.
' Report items build a fresh form of a shared report type such as frm_Rel_Cadastros,
' frm_Rel_Financeiro or frm_Rel_Materiais and store it in a variable named after the report. That
' instance goes to CentraMDIFilho_Relatorio with the variable's name as a string, a title, two
' caption strings and a trailing number. Other items pass an existing form reference to
' CentraMDIFilho, or a form name to Get_Exportacao_Arquivos. The E-Doc item checks a user flag and
' a configured URL first, and both pre-sale items go through ExistePdvConectado, which can refuse
' to open the form.
Imports System.IO
Imports jalneMex
Imports System.Environment
Imports System.Drawing.Imaging
Imports dalroLor.TiposDados
Imports dalroLor.EntradaEnum
Imports Mivorio.Utilitarios
Imports AutoMapper
Imports Mivorio.DeclaracaoImportacao
Imports MRG.Controls.UI
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Several handlers create the same frm_Rel_Cadastros type, so the name string and the captions
    ''' are the only arguments that vary between these entity reports. The name string repeats the
    ''' variable's own name, and the trailing 1 is the value the Faturamento screens also pass.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesEstadoUF_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesEstadoUF.Click
        ' A new instance is built on every click and replaces whatever the variable held, so a
        ' report window opened earlier can no longer be reached through this variable.
        frm_Rel_Cadastros_Entidades_Clientes_Estado_UF = New frm_Rel_Cadastros
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes_Estado_UF, "frm_Rel_Cadastros_Entidades_Clientes_Estado_UF", "Relatório de Cadastro de Entidades Cliente - Estado/UF", "Entidades", "Clientes - Estado/UF", 1)
    End Sub
    ''' <summary>
    ''' The handler and menu names spell Enttidades. The Handles clause must name the menu field
    ''' exactly as it is declared, so both must be renamed together or the class will not compile.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ.Click
        frm_Rel_Cadastros_Entidades_Grafico_CPF_CNPJ = New frm_Rel_Cadastros
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Grafico_CPF_CNPJ, "frm_Rel_Cadastros_Entidades_Grafico_CPF_CNPJ", "Relatório Gráficos de Entidades CPF/CNPJ", "Entidades", "Gráfico CPF/CNPJ", 1)
    End Sub
    ''' <summary>
    ''' This report is another frm_Rel_Cadastros instance with 1. Only the name string and the
    ''' captions set it apart from the neighbouring entity reports.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento.Click
        frm_Rel_Cadastros_Entidades_Clientes_Melhor_Dia = New frm_Rel_Cadastros
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes_Melhor_Dia, "frm_Rel_Cadastros_Entidades_Clientes_Melhor_Dia", "Relatório de Cadastro de Entidades - Cliente Vendedores", "Entidades", "Clientes - Melhor Dia", 1)
    End Sub
    ''' <summary>
    ''' The mailing-list report follows the same pattern: a fresh frm_Rel_Cadastros instance with
    ''' captions Entidades and Mala Direta.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_Mala_Direta_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_Mala_Direta.Click
        frm_Rel_Cadastros_Entidades_Mala_Direta = New frm_Rel_Cadastros
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Mala_Direta, "frm_Rel_Cadastros_Entidades_Mala_Direta", "Relatório de Cadastro de Entidades - Cliente Mala Direta", "Entidades", "Mala Direta", 1)
    End Sub
    ''' <summary>
    ''' The birthday report uses the same entity pattern with trailing 1.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_Aniversarios_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_Aniversarios.Click
        frm_Rel_Cadastros_Entidades_Aniversario = New frm_Rel_Cadastros
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Aniversario, "frm_Rel_Cadastros_Entidades_Aniversario", "Relatório de Cadastro de Aniversários - Clientes", "Entidades", "Aniversário - Clientes", 1)
    End Sub

    ''' <summary>
    ''' Unlike the report handlers, this one creates no instance. frm_Convenios is passed as it
    ''' stands, so repeated clicks hand over the same reference unless other code replaces it.
    ''' </summary>
    Private Sub mnu_Faturamento_Cadastros_Convenios_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Cadastros_Convenios.Click
        Call CentraMDIFilho(Me, frm_Convenios, 1)
    End Sub


    ''' <summary>
    ''' Stock reports pass 3 as the last argument. So do the other Estoque screens in this class,
    ''' such as the sales-index query and the minimum/maximum report.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Cadastros_Material_Agregado_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Cadastros_Material_Agregado.Click
        frm_Rel_Materiais_Cadastros_Material_Agregado = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Cadastros_Material_Agregado, "frm_Rel_Materiais_Cadastros_Material_Agregado", "Relatório de Cadastro de Materiais Agregados", "Cadastros", "Material Agregado", 3)
    End Sub
    ''' <summary>
    ''' Model 2 of the warehouse movement report is a separate variable and name string, but it is
    ''' still a frm_Rel_Materiais instance.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Mod2_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Mod2.Click
        frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado_Mod2 = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado_Mod2, "frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado_Mod2", "Relatório de Estoque Movimentação Almoxarifado - Modelo 2", "Estoque Movimentação", "Almoxarifado - Mod2", 3)
    End Sub
    ''' <summary>
    ''' Accounting reports pass 6, the same value as the other Contabilidade screens here, such as
    ''' the complementary register and the apportionment models.
    ''' </summary>
    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Data_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Data.Click
        frm_Rel_Contabil_Lcto_Contabil_Data = New frm_Rel_Contabil
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Lcto_Contabil_Data, "frm_Rel_Contabil_Lcto_Contabil_Data", "Relatório de Lançamentos Contábeis", "Lançamentos Contábeis", "Data", 6)
    End Sub
    ''' <summary>
    ''' This handler shares its title string with the date-based report. Only the variable, the name
    ''' string and the last caption (Entidade instead of Data) differ.
    ''' </summary>
    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Entidade.Click
        frm_Rel_Contabil_Lcto_Contabil_Entidade = New frm_Rel_Contabil
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Lcto_Contabil_Entidade, "frm_Rel_Contabil_Lcto_Contabil_Entidade", "Relatório de Lançamentos Contábeis", "Lançamentos Contábeis", "Entidade", 6)
    End Sub


    ''' <summary>
    ''' Financial reports pass 2, matching the Financeiro renegotiation screen.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_Cobranca_Convenios_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_Cobranca_Convenios.Click
        frm_Rel_Financeiro_Contas_Receber_Cobranca_Convenio = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Cobranca_Convenio, "frm_Rel_Financeiro_Contas_Receber_Cobranca_Convenio", "Relatório de Contas a Receber - Cobrança Convênios", "Contas a Receber", "Convênios", 2)
    End Sub
    ''' <summary>
    ''' Receipts by agreement reuse the frm_Rel_Financeiro type with captions Recebimentos and
    ''' Convênios.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Recebimentos_Cobranca_Convenio_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Recebimentos_Cobranca_Convenio.Click
        frm_Rel_Financeiro_Recebimentos_Cobranca_Convenio = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Recebimentos_Cobranca_Convenio, "frm_Rel_Financeiro_Recebimentos_Cobranca_Convenio", "Relatório de Recebimentos - Descontos", "Recebimentos", "Convênios", 2)
    End Sub
    ''' <summary>
    ''' The order delivery-check screen is passed as an existing reference with 1, with no new
    ''' instance.
    ''' </summary>
    Private Sub mnu_Faturamento_Pedidos_Conferencia_Entrega_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Pedidos_Conferencia_Entrega.Click
        Call CentraMDIFilho(Me, frm_Pedidos_Conferencia_Entrega, 1)
    End Sub
    ''' <summary>
    ''' The advance-payments report is a fresh frm_Rel_Financeiro instance under captions
    ''' Adiantamentos and Recebimentos.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Adiantamentos_Recebimentos_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Adiantamentos_Recebimentos.Click
        frm_Rel_Financeiro_Adiantamentos_Recebimento = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Adiantamentos_Recebimento, "frm_Rel_Financeiro_Adiantamentos_Recebimento", "Relatório de Adiantamento por Recebimento", "Adiantamentos", "Recebimentos", 2)
    End Sub
    ''' <summary>
    ''' The payables-by-portfolio report follows the same financial pattern with 2.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAPagar_Carteira_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ContasAPagar_Carteira.Click
        frm_Rel_Financeiro_Contas_Pagar_Carteira = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Pagar_Carteira, "frm_Rel_Financeiro_Contas_Pagar_Carteira", "Relatório de Contas a Pagar Fornecedor", "Contas a Pagar", "Carteira", 2)
    End Sub
    ''' <summary>
    ''' Although this is a query screen, it goes through CentraMDIFilho with an existing reference
    ''' rather than the report path, and it passes 3 like the stock reports.
    ''' </summary>
    Private Sub mnu_Estoque_Indice_Venda_FrPagto_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Indice_Venda_FrPagto.Click
        Call CentraMDIFilho(Me, frm_Consulta_Indices_Venda_Forma_Pagto, 3)
    End Sub
    ''' <summary>
    ''' Export and import screens are requested by form name string with True. The compiler does not
    ''' check a string literal, so renaming the target form means changing this text by hand.
    ''' </summary>
    Private Sub mnu_Arquivos_Gerador_Arquivos_Livro_ISS_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Arquivos_Gerador_Arquivos_Livro_ISS.Click
        Call Get_Exportacao_Arquivos("frm_Exportar_Arquivo_Livro_ISS_Eletronico", True)
    End Sub
    ''' <summary>
    ''' The simplified receivables ledger and the payables ledger below build separate
    ''' frm_Rel_Financeiro instances. They differ only in variable, name string, title and first
    ''' caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Simplificado_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Simplificado.Click
        frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber_Simplificado = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber_Simplificado, "frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber_Simplificado", "Livro Razão Duplicatas a Receber - Simplificado", "Razão Duplicatas a Receber", "Simplificado", 2)
    End Sub
    ''' <summary>
    ''' This is the payables counterpart of the simplified ledger above, with the same final
    ''' caption, Simplificado.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Simplificado_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Simplificado.Click
        frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar_Simplificado = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar_Simplificado, "frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar_Simplificado", "Livro Razão Duplicatas a Pagar - Simplificado", "Razão Duplicatas a Pagar", "Simplificado", 2)
    End Sub
    ''' <summary>
    ''' The card-expense receivables report is another frm_Rel_Financeiro instance passed with 2.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_Despesa_Cartao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_Despesa_Cartao.Click
        frm_Rel_Financeiro_Contas_Receber_Despesa_Cartao = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Despesa_Cartao, "frm_Rel_Financeiro_Contas_Receber_Despesa_Cartao", "Relatório de Contas a Receber - Despesa Cartão", "Contas a Receber", "Despesa Cartão", 2)
    End Sub
    ''' <summary>
    ''' The variable and name string read Centro_Custos_Veiculo while the menu item reads
    ''' Custos_Veiculo. The string passed repeats the variable's name, not the menu's.
    ''' </summary>
    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Custos_Veiculo_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Custos_Veiculo.Click
        frm_Rel_Contabil_Custos_Centro_Custos_Veiculo = New frm_Rel_Contabil
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Centro_Custos_Veiculo, "frm_Rel_Contabil_Custos_Centro_Custos_Veiculo", "Relatório de Custos por Centro de Custo", "Custos", "Veículos", 6)
    End Sub
    ''' <summary>
    ''' The order-type register is opened from an existing reference with 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Tipo_Pedido_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Tipo_Pedido.Click
        Call CentraMDIFilho(Me, frm_Tipo_Pedido, 1)
    End Sub
    ''' <summary>
    ''' The order report by order type is a fresh frm_Rel_Faturamento instance with 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Tipo_Pedido_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Tipo_Pedido.Click
        frm_Rel_Faturamento_Pedidos_Tipo_Pedido = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Tipo_Pedido, "frm_Rel_Faturamento_Pedidos_Tipo_Pedido", "Relatório de Pedidos - Tipo de Pedido", "Pedidos", "Tipo de Pedido", 1)
    End Sub
    ''' <summary>
    ''' Purchase reports pass 4, as do the other Compras screens here, such as purchase suggestion
    ''' and pending quotations.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Compras_Estado_UF_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Relatorios_Compras_Estado_UF.Click
        frm_Rel_Compras_Estado_UF = New frm_Rel_Compras
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Estado_UF, "frm_Rel_Compras_Estado_UF", "Relatório de Compras - Estado/UF", "Compras", "Estado/UF", 4)
    End Sub
    ''' <summary>
    ''' Entity maintenance is opened with 1, the same value as the Faturamento screens around it.
    ''' </summary>
    Private Sub mnu_Faturamento_Cadastros_Clientes_Manutencao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Cadastros_Clientes_Manutencao.Click
        Call CentraMDIFilho(Me, frm_Entidades_Manutencao, 1)
    End Sub
    ''' <summary>
    ''' The NCM inventory report is a frm_Rel_Materiais instance with 3.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_Inventario_NCM_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Inventario_NCM.Click
        frm_Rel_Materiais_Inventario_NCM = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Inventario_NCM, "frm_Rel_Materiais_Inventario_NCM", "Relatório de Inventário NCM", "Inventário", "NCM", 3)
    End Sub
    ''' <summary>
    ''' The quote delivery-check screen mirrors the order delivery-check handler above, using its
    ''' own form.
    ''' </summary>
    Private Sub mnu_Faturamento_Orcamentos_Conferencia_Entrega_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Orcamentos_Conferencia_Entrega.Click
        Call CentraMDIFilho(Me, frm_Orcamentos_Conferencia_Entrega, 1)
    End Sub
    ''' <summary>
    ''' The product-promotion billing report and the fiscal-coupon promotion report below each get
    ''' their own frm_Rel_Faturamento instance.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Promocao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Promocao.Click
        frm_Rel_Faturamento_Produto_Promocao = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Produto_Promocao, "frm_Rel_Faturamento_Produto_Promocao", "Relatório de Faturamento Produto", "Faturamento", "Produtos - Promoção", 1)
    End Sub
    ''' <summary>
    ''' This report is the fiscal-coupon counterpart of the promotion report above, with captions
    ''' Cupom Fiscal and Produto - Promoção.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Promocao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Promocao.Click
        frm_Rel_Faturamento_Cupom_Fiscal_Produto_Promocao = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Produto_Promocao, "frm_Rel_Faturamento_Cupom_Fiscal_Produto_Promocao", "Relatório de Cupom Fiscal Produto", "Cupom Fiscal", "Produto - Promoção", 1)
    End Sub
    ''' <summary>
    ''' The two collection-letter models share the same title string. Only the variable, the name
    ''' string and the last caption (Mod2 on the second) tell them apart.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod1_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod1.Click
        frm_Rel_Financeiro_Contas_Receber_Carta_Cobranca_Modelo1 = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Carta_Cobranca_Modelo1, "frm_Rel_Financeiro_Contas_Receber_Carta_Cobranca_Modelo1", "Relatório de Contas a Receber por Carteira Parcela", "Contas a Receber", "Carta Cobrança", 2)
    End Sub
    ''' <summary>
    ''' Model 2 of the collection letter gets its own instance, so both models can be open under
    ''' separate variables.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod2_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod2.Click
        frm_Rel_Financeiro_Contas_Receber_Carta_Cobranca_Modelo2 = New frm_Rel_Financeiro
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Carta_Cobranca_Modelo2, "frm_Rel_Financeiro_Contas_Receber_Carta_Cobranca_Modelo2", "Relatório de Contas a Receber por Carteira Parcela", "Contas a Receber", "Carta Cobrança - Mod2", 2)
    End Sub
    ''' <summary>
    ''' Opens the E-Doc address after two guards. Each guard shows a message and returns early, so
    ''' nothing runs past a failed check.
    ''' </summary>
    Private Sub mnu_Ajuda_Mivorio_EDoc_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Ajuda_Mivorio_EDoc.Click
        Try
            ' The message ties Variaveis.X_EDoc to the user's configuration. When the flag is
            ' False, nothing is queried and no process is started.
            If Not Variaveis.X_EDoc Then
                MsgBox("USUÁRIO SEM PERMISSÃO AO MIVORIO E-DOC!" & vbCrLf & "VERIFIQUE AS CONFIGURAÇÕES DO USUÁRIO.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' VB's Trim turns Nothing into an empty string. If the lookup yields Nothing, the next
            ' check therefore sees an empty string rather than a null reference.
            Dim url As String = Trim(Funcoes.retornarValorConsulta(Of String)("SELECT DS_URL FROM DBO.TBL_CONFIGURACOES_EDOC WHERE CD_ID > 0", Nothing, False))
            ' Whitespace-only values are rejected as well, so a column holding only spaces counts
            ' as unconfigured.
            If String.IsNullOrWhiteSpace(url) Then
                MsgBox("Não foram encontradas configurações validas para o E-doc." & vbCrLf & " Verifique as configurações do E-doc.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' Process.Start hands the string to the operating system. Any exception it raises, for
            ' example when nothing can open the address, lands in the Catch below.
            Process.Start(url)
        Catch ex As Exception
            ' The error text gets the handler's own name, taken through reflection at run time,
            ' and this form's Name is passed too. A renamed handler is therefore reported under
            ' its new name without edits here.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The other-entries report by state is a frm_Rel_Compras instance passed with 4, like the
    ''' purchase report by state.
    ''' </summary>
    Private Sub mnu_Compras_Relatorios_Outras_Entradas_EstadoUF_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Relatorios_Outras_Entradas_EstadoUF.Click
        frm_Rel_Compras_Outras_Entradas_EstadoUF = New frm_Rel_Compras
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Outras_Entradas_EstadoUF, "frm_Rel_Compras_Outras_Entradas_EstadoUF", "Relatório de Outras Entradas CFOP", "Outras Entradas", "Estado/UF", 4)
    End Sub
    ''' <summary>
    ''' The minimum-stock report is a frm_Rel_Materiais instance under captions Estoque Geral and
    ''' Estoque Mínimo.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueGeral_Estoque_Minimo_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueGeral_Estoque_Minimo.Click
        frm_Rel_Materiais_Estoque_Geral_Estoque_Minimo = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Geral_Estoque_Minimo, "frm_Rel_Materiais_Estoque_Geral_Estoque_Minimo", "Relatório de Estoque Geral Empresa", "Estoque Geral", "Estoque Mínimo", 3)
    End Sub
    ''' <summary>
    ''' The collective printing of invoices is passed as an existing form reference with 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Impressao_Coletiva_Notas_Fiscais_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Impressao_Coletiva_Notas_Fiscais.Click
        Call CentraMDIFilho(Me, frm_Impressao_Coletiva_Notas_Fiscais, 1)
    End Sub
    ''' <summary>
    ''' The sale-invoice grouping screen and the other-invoice grouping screen below are separate
    ''' forms, both passed with 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Agrupado_Notas_Fiscais_Venda_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Agrupado_Notas_Fiscais_Venda.Click
        Call CentraMDIFilho(Me, frm_Notas_Faturamento_Dinamico, 1)
    End Sub
    Private Sub mnu_Faturamento_Agrupado_Notas_Fiscais_Outras_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Agrupado_Notas_Fiscais_Outras.Click
        Call CentraMDIFilho(Me, frm_Outras_Notas_Dinamico, 1)
    End Sub
    ''' <summary>
    ''' This Faturamento menu item still builds a frm_Rel_Cadastros instance, the same type the
    ''' Financeiro entity reports use.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Origem_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Origem.Click
        frm_Rel_Cadastros_Entidades_Clientes_Origem = New frm_Rel_Cadastros
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes_Origem, "frm_Rel_Cadastros_Entidades_Clientes_Origem", "Relatório de Cadastro de Entidades - Cliente Origem", "Entidades", "Clientes - Origem", 1)
    End Sub
    ''' <summary>
    ''' Pre-sale entry opens only when ExistePdvConectado returns False. When it returns True the
    ''' warning has already been shown, so this handler does nothing more.
    ''' </summary>
    Private Sub mnu_Faturamento_PreVenda_Normal_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_PreVenda_Normal.Click
        If Not ExistePdvConectado() Then
            Call CentraMDIFilho(Me, frm_Pre_Venda, 1)
        End If
    End Sub
    ''' <summary>
    ''' Returns True, after warning the user, only when three conditions hold: prj_PDV.exe is in the
    ''' process's current directory, the UF label reads exactly SC, and at least one printer is
    ''' counted for the current branch. With UF PR the result is False at once. With UF SC, the
    ''' executable present and 2 printers found, the warning appears and True is returned.
    ''' </summary>
    Private Function ExistePdvConectado() As Boolean
        If st_UF.Text.Contains("SC") AndAlso Not ObjectExtensions.IsNullOrEmpty(_entidadeRepositorio.ObterCodigoConfiguracaoPafEcPorEstado(st_UF.Text), True) Then
            _entidadeRepositorio.ObterCodigoConfiguracaoPafEcPorEstado(st_UF.Text)
        End If
        ' existe starts False by VB's default, and both branches below set it explicitly anyway.
        Dim existe As Boolean
        ' AndAlso evaluates left to right and stops at the first False, so the printer count is
        ' requested only when the file exists and the UF is SC. Environment.CurrentDirectory is
        ' the working directory, which can differ from the folder of the running executable. CInt
        ' raises an exception if Codigo_Filial cannot be converted.
        If File.Exists(String.Format("{0}\prj_PDV.exe", Environment.CurrentDirectory)) AndAlso st_UF.Text = "SC" AndAlso _pdvImpressora.BuscarQuantidadeImpressoras(CInt(Variaveis.Codigo_Filial)) > 0 Then
            ' The text states the rule being enforced: a pre-sale may not be registered on a
            ' machine with a fiscal printer connected, and a fiscal coupon is required instead.
            MsgBox("CONFORME LEGISLAÇÃO DO PAF-ECF, REQUISITO V:" & vbCrLf & vbCrLf & "O registro de PV só poderá ocorrer se na máquina que" & vbCrLf & "se pretende registrar a PV não esteja conectado um ECF," & vbCrLf & "caso contrário deve ser feito CF ao invés da PV!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            existe = True
        Else
            existe = False
        End If
        Return existe
    End Function
    ''' <summary>
    ''' The simplified pre-sale uses the same guard as the normal one, so a change to
    ''' ExistePdvConectado affects both entry screens.
    ''' </summary>
    Private Sub mnu_Faturamento_PreVenda_Simplificada_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_PreVenda_Simplificada.Click
        If Not ExistePdvConectado() Then
            Call CentraMDIFilho(Me, frm_Pre_Venda_Simplificado, 1)
        End If
    End Sub
    ''' <summary>
    ''' The complementary register opens with 6, like the accounting reports.
    ''' </summary>
    Private Sub mnu_Contabilidade_Cadastro_de_Complementares_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Cadastro_de_Complementares.Click
        Call CentraMDIFilho(Me, frm_Contabilidade_Cadastro_de_Complementares, 6)
    End Sub
    ''' <summary>
    ''' The web-order freight table is opened from an existing reference with 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Tabela_Frete_PedidoWeb_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Tabela_Frete_PedidoWeb.Click
        Call CentraMDIFilho(Me, frm_Tabela_Frete_PedidoWeb, 1)
    End Sub
    ''' <summary>
    ''' Product sales goals open frm_Materiais_Metas with 1, not the 3 the stock screens use.
    ''' </summary>
    Private Sub mnu_Faturamento_Metas_Venda_Produto_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Metas_Venda_Produto.Click
        Call CentraMDIFilho(Me, frm_Materiais_Metas, 1)
    End Sub
    ''' <summary>
    ''' The accounting-period setup is the only screen in this class that passes 5.
    ''' </summary>
    Private Sub mnu_GerenciadorEmpresa_PeriodoContabil_Click(sender As System.Object, e As System.EventArgs) Handles mnu_GerenciadorEmpresa_PeriodoContabil.Click
        Call CentraMDIFilho(Me, frm_Configuracoes_Periodo_Contabil, 5)
    End Sub
    ''' <summary>
    ''' The quote-type register mirrors the order-type register above and also passes 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Tipo_Orcamento_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Tipo_Orcamento.Click
        Call CentraMDIFilho(Me, frm_Tipo_Orcamento, 1)
    End Sub
    Private Sub mnu_Estoque_Banco_Dados_Atualizar_Estoque_Minimo_Filial_Click(sender As System.Object, e As System.EventArgs)
        Call CentraMDIFilho(Me, frm_Materiais_Atualiza_Estoque_Minimo_Filial, 3)
    End Sub
    ''' <summary>
    ''' Purchase suggestion passes 4, like the Compras reports.
    ''' </summary>
    Private Sub mnu_Compras_Sugestao_Compra_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Sugestao_Compra.Click
        Call CentraMDIFilho(Me, frm_Compras_Sugestao, 4)
    End Sub
    ''' <summary>
    ''' The minimum/maximum stock per branch report is a frm_Rel_Materiais instance with 3.
    ''' </summary>
    Private Sub mnu_Estoque_Relatorios_EstoqueGeral_Minimo_Maximo_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueGeral_Minimo_Maximo.Click
        frm_Rel_Materiais_Estoque_Geral_Minimo_Maximo = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Geral_Minimo_Maximo, "frm_Rel_Materiais_Estoque_Geral_Minimo_Maximo", "Relatório de Estoque Geral Minímo / Máximo por Filial", "Estoque Geral Minimo Maximo", "Minimo Maximo", 3)
    End Sub
    ''' <summary>
    ''' The custom-option screen is the only one in this class that passes 8.
    ''' </summary>
    Private Sub mnu_Opcao_Personalizada_Adicionar_Nova_Opcao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Opcao_Personalizada_Adicionar_Nova_Opcao.Click
        Call CentraMDIFilho(Me, frm_Programas_Externos, 8)
    End Sub
    ''' <summary>
    ''' Title renegotiation opens with 2, the same value as the financial reports.
    ''' </summary>
    Private Sub mnu_Financeiro_Renegociacao_Titulos_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Renegociacao_Titulos.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Renegociacao, 2)
    End Sub
    ''' <summary>
    ''' The apportionment-model screen opens with 6 alongside the accounting items.
    ''' </summary>
    Private Sub mnu_Contabilidade_ModelosRateio_Custos_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_ModelosRateio_Custos.Click
        Call CentraMDIFilho(Me, frm_Contabil_Modelo_Rateio, 6)
    End Sub
    ''' <summary>
    ''' The authorized-persons billing report is a fresh frm_Rel_Faturamento instance with 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Pessoas_Autorizadas_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Pessoas_Autorizadas.Click
        frm_Rel_Faturamento_Produto_Pessoas_Autorizadas = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Produto_Pessoas_Autorizadas, "frm_Rel_Faturamento_Produto_Pessoas_Autorizadas", "Relatório de Faturamento - Pessoas Autorizadas", "Faturamento", "Pessoas Autorizadas", 1)
    End Sub
    ''' <summary>
    ''' Quotations awaiting authorization open through the existing-reference path with 4.
    ''' </summary>
    Private Sub mnu_Compras_Cotacao_Aguardando_Autorizacao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Cotacao_Aguardando_Autorizacao.Click
        Call CentraMDIFilho(Me, frm_Busca_Cotacao_Compra_Pendentes, 4)
    End Sub
    ''' <summary>
    ''' The vehicle worked-hours screen is passed with 1 among the Faturamento items.
    ''' </summary>
    Private Sub mnu_Faturamento_Veiculos_Horas_Trabalhadas_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Veiculos_Horas_Trabalhadas.Click
        Call CentraMDIFilho(Me, frm_Veiculos_Horas_Trabalhadas, 1)
    End Sub
    ''' <summary>
    ''' In the DRE report, both caption strings are DRE.
    ''' </summary>
    Private Sub mnu_Contabilidade_Relatorios_Contabeis_DRE_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_DRE.Click
        frm_Rel_Contabil_DRE = New frm_Rel_Contabil
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_DRE, "frm_Rel_Contabil_DRE", "Relatório Contábil DRE", "DRE", "DRE", 6)
    End Sub
    ''' <summary>
    ''' This handler and the next five pre-sale reports share frm_Rel_Faturamento and the Pré-Vendas
    ''' caption. They differ in the last caption: Cliente, Produto, Vendedor, Status, Carteira and
    ''' Fr. Pagto.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pre_Venda_Cliente_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Pre_Venda_Cliente.Click
        frm_Rel_Faturamento_Pre_Venda_Cliente = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pre_Venda_Cliente, "frm_Rel_Faturamento_Pre_Venda_Cliente", "Relatório de Pré-Vendas Cliente", "Pré-Vendas", "Cliente", 1)
    End Sub
    ''' <summary>
    ''' The pre-sale report by product keeps its own variable, so it does not overwrite the customer
    ''' report's reference.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pre_Venda_Produto_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Pre_Venda_Produto.Click
        frm_Rel_Faturamento_Pre_Venda_Produto = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pre_Venda_Produto, "frm_Rel_Faturamento_Pre_Venda_Produto", "Relatório de Pré-Vendas Produto", "Pré-Vendas", "Produto", 1)
    End Sub
    ''' <summary>
    ''' The pre-sale report by salesperson follows the same six-report group pattern.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pre_Venda_Vendedor_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Pre_Venda_Vendedor.Click
        frm_Rel_Faturamento_Pre_Venda_Vendedor = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pre_Venda_Vendedor, "frm_Rel_Faturamento_Pre_Venda_Vendedor", "Relatório de Pré-Vendas Vendedor", "Pré-Vendas", "Vendedor", 1)
    End Sub
    ''' <summary>
    ''' The pre-sale report by status follows the same group pattern with 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pre_Venda_Status_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Pre_Venda_Status.Click
        frm_Rel_Faturamento_Pre_Venda_Status = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pre_Venda_Status, "frm_Rel_Faturamento_Pre_Venda_Status", "Relatório de Pré-Vendas Status", "Pré-Vendas", "Status", 1)
    End Sub
    Private Sub mnu_Faturamento_Relatorios_Pre_Venda_Carteira_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Pre_Venda_Carteira.Click
        frm_Rel_Faturamento_Pre_Venda_Carteira = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pre_Venda_Carteira, "frm_Rel_Faturamento_Pre_Venda_Carteira ", "Relatório de Pré-Vendas Carteira", "Pré-Vendas", "Carteira", 1)
    End Sub
    ''' <summary>
    ''' The pre-sale report by payment method is the last of the six.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pre_Venda_FrPagto_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Pre_Venda_FrPagto.Click
        frm_Rel_Faturamento_Pre_Venda_FrPagto = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pre_Venda_FrPagto, "frm_Rel_Faturamento_Pre_Venda_FrPagto", "Relatório de Pré-Vendas Fr. Pagto.", "Pré-Vendas", "Fr. Pagto.", 1)
    End Sub
    ''' <summary>
    ''' The mobile-operator register is passed as an existing reference with 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Cadastros_Operadora_Celular_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Cadastros_Operadora_Celular.Click
        Call CentraMDIFilho(Me, frm_Operadoras_Celular, 1)
    End Sub
    Private Sub mnu_Estoque_Relatorios_EstoqueMovimentacao_GiroEstoque_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_EstoqueMovimentacao_GiroEstoque.Click
        frm_Rel_Materiais_Estoque_Movimentacao_GiroEstoque = New frm_Rel_Materiais
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Estoque_Movimentacao_GiroEstoque, "frm_Rel_Materiais_Estoque_Movimentacao_Giro_Estoque", "Relatório de Estoque Movimentação Giro Estoque", "Estoque Movimentação", "Giro Estoque", 3)
    End Sub
    ''' <summary>
    ''' Contract maintenance opens with 1, like the other Faturamento screens.
    ''' </summary>
    Private Sub mnu_Faturamento_Contratos_Manutencao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Contratos_Manutencao.Click
        Call CentraMDIFilho(Me, frm_Contratos_Manutencao, 1)
    End Sub
    ''' <summary>
    ''' The inventory export goes through Get_Exportacao_Arquivos by name with True, like the ISS
    ''' book generator.
    ''' </summary>
    Private Sub mnu_Arquivos_Exportar_Inventario_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Arquivos_Exportar_Inventario.Click
        Call Get_Exportacao_Arquivos("frm_Exportar_Inventario", True)
    End Sub
    ''' <summary>
    ''' The SINTEGRA state-registration import uses the same name-based path.
    ''' </summary>
    Private Sub mnu_Arquivos_Importar_IE_SIntegra_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Arquivos_Importar_IE_SIntegra.Click
        Call Get_Exportacao_Arquivos("frm_Importar_IE_SINTEGRA", True)
    End Sub
    ''' <summary>
    ''' The IBPT import is also requested by form name with True.
    ''' </summary>
    Private Sub mnu_Arquivos_Importar_IBPT_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Arquivos_Importar_IBPT.Click
        Call Get_Exportacao_Arquivos("frm_Importar_IBPT", True)
    End Sub
    ''' <summary>
    ''' Markup maintenance sits under the Compras menu but passes 1, not the 4 used by the other
    ''' Compras screens.
    ''' </summary>
    Private Sub mnu_Compras_Manutencao_Markup_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Manutencao_Markup.Click
        Call CentraMDIFilho(Me, frm_Compras_Manutencao_Markup, 1)
    End Sub

End Class
