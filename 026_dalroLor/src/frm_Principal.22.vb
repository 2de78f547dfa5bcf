' Menu click handlers on the main form open report screens. Each handler builds a fresh report
' form and stores it in a form-level field named after that report. It then hands the form to
' CentraMDIFilho_Relatorio with Me as the first argument, a key string that repeats the field name
' exactly, a window title, two shorter caption strings and a trailing integer. Billing reports all
' reuse the class frm_Rel_Faturamento and registration reports reuse frm_Rel_Cadastros, each
' created with no constructor arguments. So the key string and captions are the only per-report
' inputs these handlers supply. The assignment must come before the call, because the call
' receives the field that was just set.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports calviFen.DeclaracaoImportacao
Imports Mivorio
Imports System.Data.SqlClient
Imports Mivorio.Empresarial
Imports Microsoft.Web.WebView2
Imports Microsoft.Web.WebView2.Core
Imports dalroLor_DDA.frm_DDA
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.Data.Linq.SqlClient
Imports Mivorio.Empresarial.BD.DBSincronizacao

Partial Public Class frm_Principal
    Inherits Form

    ''' <summary>
    ''' Opens the billing-by-loads report. Every click assigns a new frm_Rel_Faturamento to the
    ''' field, replacing whatever instance the field held before, so the handler never reuses an
    ''' earlier form.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Cargas_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Cargas.Click

        frm_Rel_Faturamento_Cargas = New frm_Rel_Faturamento

        ' The second argument is the instance just created, and the third repeats its field name
        ' verbatim. The fourth is the full window title, while the fifth and sixth are the short
        ' captions "Faturamento" and "Cargas".
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cargas, "frm_Rel_Faturamento_Cargas", "Relatório de Faturamento por Cargas", "Faturamento", "Cargas", 1)


    End Sub

    ''' <summary>
    ''' Opens the commissions report that compares billing against receipt. It uses the same class
    ''' as the other billing reports, so the key and caption strings are what set it apart from the
    ''' vendor-indicator commission handlers further down.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Comissao_Faturamento_X_Recebimento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Comissao_Faturamento_X_Recebimento.Click

        frm_Rel_Faturamento_Comissoes_Faturamento_X_Recebimento = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Comissoes_Faturamento_X_Recebimento, "frm_Rel_Faturamento_Comissoes_Faturamento_X_Recebimento", "Relatório de Comissões Faturamento X Recebimento", "Comissões", "Faturamento X Recebimento", 1)

    End Sub

    ''' <summary>
    ''' Opens the billing maps report in its conference variant. The title says only "Mapas de
    ''' Faturamento", so the sixth caption "Conferência" is the only string besides the key that
    ''' names the variant.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Mapas_Conferencia_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Mapas_Conferencia.Click

        frm_Rel_Faturamento_Mapas_Faturamento_Conferencia = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Mapas_Faturamento_Conferencia, "frm_Rel_Faturamento_Mapas_Faturamento_Conferencia", "Mapas de Faturamento", "Mapas Faturamento", "Conferência", 1)

    End Sub

    ''' <summary>
    ''' Opens the orders-by-city report. It is one of only two handlers in this file whose final
    ''' argument to CentraMDIFilho_Relatorio is 4 instead of 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Cidade_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Cidade.Click

        frm_Rel_Faturamento_Pedidos_Cidade = New frm_Rel_Faturamento

        ' The trailing 4 is shared only with the orders-by-region handler below; every other call
        ' in this file passes 1, including the client-by-city registration report at the end.
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Cidade, "frm_Rel_Faturamento_Pedidos_Cidade", "Relatório de Pedidos - Cidade", "Pedidos", "Cidades", 4)

    End Sub

    ''' <summary>
    ''' Opens the orders-by-region report. Like the city report above, it passes 4 as the last
    ''' argument, with "Pedidos" and "Região" as the caption pair.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Regiao_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Regiao.Click

        frm_Rel_Faturamento_Pedidos_Regiao = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Regiao, "frm_Rel_Faturamento_Pedidos_Regiao", "Relatório de Pedidos - Região", "Pedidos", "Região", 4)


    End Sub

    ''' <summary>
    ''' Opens the insurer listing billing report. It keeps the same fifth caption "Faturamento" as
    ''' the loads report, with "Listagem Seguradora" as the sixth.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_ListagemSeguradora_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_ListagemSeguradora.Click

        frm_Rel_Faturamento_Listagem_Seguradora = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Listagem_Seguradora, "frm_Rel_Faturamento_Listagem_Seguradora", "Relatório de Faturamento Listagem Seguradora", "Faturamento", "Listagem Seguradora", 1)


    End Sub

    ''' <summary>
    ''' Opens the service-order report by status. All three service-order handlers share the fifth
    ''' caption "Ordem de Serviço" and differ in the sixth and in the key.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Ordens_Servico_Status_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Ordens_Servico_Status.Click

        frm_Rel_Faturamento_Ordem_de_Servico_Status = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Ordem_de_Servico_Status, "frm_Rel_Faturamento_Ordem_de_Servico_Status", "Relatório de Ordem de Serviço por Status", "Ordem de Serviço", "Status", 1)


    End Sub

    ''' <summary>
    ''' Opens the fiscal coupon report by Redução Z. Fiscal coupon handlers in this file use "Cupom
    ''' Fiscal" as the fifth caption, apart from the cancelled-coupon report.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ.Click

        frm_Rel_Faturamento_Cupom_Fiscal_ReducaoZ = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_ReducaoZ, "frm_Rel_Faturamento_Cupom_Fiscal_ReducaoZ", "Relatório de Cupom Fiscal por Redução Z", "Cupom Fiscal", "Redução Z", 1)

    End Sub

    ''' <summary>
    ''' Opens the orders-by-salesperson header report, whose sixth caption carries the hyphenated
    ''' form "Vendedor - Cabeçalho".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Vendedor_Cabecalho_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Vendedor_Cabecalho.Click

        frm_Rel_Faturamento_Pedidos_Vendedor_Cabecalho = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Vendedor_Cabecalho, "frm_Rel_Faturamento_Pedidos_Vendedor_Cabecalho", "Relatório de Pedidos - Vendedor Cabeçalho", "Pedidos", "Vendedor - Cabeçalho", 1)

    End Sub

    ''' <summary>
    ''' Opens the orders report for partial billing control. It follows the same
    ''' create-then-register sequence as every other handler, with "Controle Parcial Faturamento" as
    ''' the sixth caption.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Controle_Parcial_Faturamento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Controle_Parcial_Faturamento.Click

        frm_Rel_Faturamento_Pedidos_Controle_Parcial_Faturamento = New frm_Rel_Faturamento  'inserido Em 03/03/2015

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Controle_Parcial_Faturamento, "frm_Rel_Faturamento_Pedidos_Controle_Parcial_Faturamento", "Relatório de Pedidos - Controle Parcial de Faturamento", "Pedidos", "Controle Parcial Faturamento", 1)

    End Sub

    ''' <summary>
    ''' Opens the cancelled-coupon-by-document report. Its fifth caption is "Cupom Cancelado" rather
    ''' than the "Cupom Fiscal" used by the other coupon reports.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado_Documento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado_Documento.Click

        frm_Rel_Faturamento_Cupom_Cancelado_Documento = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Cancelado_Documento, "frm_Rel_Faturamento_Cupom_Cancelado_Documento", "Relatório de Cupom Cancelado por Documento", "Cupom Cancelado", "Documento", 1)


    End Sub

    ''' <summary>
    ''' Opens the orders-by-packaging-type report, with "Pedidos" and "Tipo de Embalagem" as its
    ''' caption pair.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Tipo_Embalagem_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Tipo_Embalagem.Click

        frm_Rel_Faturamento_Pedidos_Tipo_Embalagem = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Tipo_Embalagem, "frm_Rel_Faturamento_Pedidos_Tipo_Embalagem", "Relatório de Pedidos - Tipo de Embalagem", "Pedidos", "Tipo de Embalagem", 1)

    End Sub

    ''' <summary>
    ''' Opens the model 2 purchase suggestion report based on billing. The Mod2 suffix appears in
    ''' the field name, the key string and the sixth caption, but not in the title.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompraMod2_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompraMod2.Click

        frm_Rel_Faturamento_Sugestao_Compra_Mod2 = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Sugestao_Compra_Mod2, "frm_Rel_Faturamento_Sugestao_Compra_Mod2", "Relatório de Sugestão de Compra Baseado no Faturamento", "Faturamento", "Sugestão de Compra Mod2", 1)


    End Sub

    ''' <summary>
    ''' Opens the model 2 municipal ISS billing report. Unlike the purchase suggestion handler
    ''' above, this one spells the model out in the title as well as carrying Mod2 in the field, key
    ''' and caption.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio_Mod2_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio_Mod2.Click

        frm_Rel_Faturamento_ISS_Municipio_Mod2 = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_ISS_Municipio_Mod2, "frm_Rel_Faturamento_ISS_Municipio_Mod2", "Relatório de Faturamento - ISS Por Município Modelo 2", "Faturamento", "ISS Por Município Mod2", 1)


    End Sub

    ''' <summary>
    ''' Opens contracts by entity. The field and key say Contratos_Gestao_Cliente while the menu
    ''' item says Contratos_Entidade, so trace this report by its field name.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Contratos_Entidade_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Contratos_Entidade.Click

        frm_Rel_Faturamento_Contratos_Gestao_Cliente = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Contratos_Gestao_Cliente, "frm_Rel_Faturamento_Contratos_Gestao_Cliente", "Relatório de Contratos por Entidade", "Contratos", "Entidade", 1)
    End Sub

    ''' <summary>
    ''' Opens the load assembly commission report. Both captions are abbreviated here, as "Mont.
    ''' Carga" and "Comissões".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes.Click

        frm_Rel_Faturamento_Montagem_Carga_Comissao = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Montagem_Carga_Comissao, "frm_Rel_Faturamento_Montagem_Carga_Comissao", "Relatório de Faturamento Montagem de Carga - Comissão", "Mont. Carga", "Comissões", 1)


    End Sub

    ''' <summary>
    ''' Opens the billing report by NCM, again built on frm_Rel_Faturamento with "Faturamento" as
    ''' the fifth caption.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_NCM_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_NCM.Click

        frm_Rel_Faturamento_NCM = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_NCM, "frm_Rel_Faturamento_NCM", "Relatório de Faturamento - por NCM", "Faturamento", "NCM", 1)
    End Sub

    ''' <summary>
    ''' Opens the service-order report by technician and hour, with "Técnico X Hora" as the sixth
    ''' caption.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Ordens_Servico_Tecnico_Hora_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Ordens_Servico_Tecnico_Hora.Click

        frm_Rel_Faturamento_Ordem_de_Servico_Tecnico_Hora = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Ordem_de_Servico_Tecnico_Hora, "frm_Rel_Faturamento_Ordem_de_Servico_Tecnico_Hora", "Relatório de Ordem de Serviço por Técnico X Hora", "Ordem de Serviço", "Técnico X Hora", 1)

    End Sub

    ''' <summary>
    ''' Opens budgets by situation. The budget handlers in this file share the fifth caption
    ''' "Orçamentos".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Orcamentos_Situacao_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Orcamentos_Situacao.Click

        frm_Rel_Faturamento_Orcamentos_Situacao = New frm_Rel_Faturamento  'Inserido Em 26/05/2016

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Orcamentos_Situacao, "frm_Rel_Faturamento_Orcamentos_Situacao", "Relatório de Orçamentos por Situação", "Orçamentos", "Situação", 1)


    End Sub

    ''' <summary>
    ''' Opens budgets by work site, following exactly the same pattern as the situation report
    ''' above.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Orcamentos_Obra_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Orcamentos_Obra.Click

        frm_Rel_Faturamento_Orcamentos_Obra = New frm_Rel_Faturamento  'Inserido Em 21/06/2016

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Orcamentos_Obra, "frm_Rel_Faturamento_Orcamentos_Obra", "Relatório de Orçamentos por Obra", "Orçamentos", "Obra", 1)


    End Sub

    ''' <summary>
    ''' Opens fiscal coupons by customer CPF, with the sixth caption written as "CPF - Cliente".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_CPF_Cliente_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_CPF_Cliente.Click

        frm_Rel_Faturamento_Cupom_Fiscal_CPF_Cliente = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_CPF_Cliente, "frm_Rel_Faturamento_Cupom_Fiscal_CPF_Cliente", "Relatório de Cupom Fiscal - CPF Cliente", "Cupom Fiscal", "CPF - Cliente", 1)


    End Sub

    ''' <summary>
    ''' Opens billing grouped by payment method. The title spells out "Agrupada" while the sixth
    ''' caption shortens it to "Agrup.".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento_Agrupada_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento_Agrupada.Click

        frm_Rel_Faturamento_Forma_de_Pagamento_Agrupada = New frm_Rel_Faturamento  'inserido Em 20/01/2017

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Forma_de_Pagamento_Agrupada, "frm_Rel_Faturamento_Forma_de_Pagamento_Agrupada", "Relatório de Faturamento Forma de Pagamento - Agrupada", "Faturamento", "Forma de Pagamento - Agrup.", 1)


    End Sub

    ''' <summary>
    ''' Opens billing grouped by portfolio. It pairs with the payment-method handler above in using
    ''' the abbreviated "Agrup." caption.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Carteira_Agrupada_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Carteira_Agrupada.Click

        frm_Rel_Faturamento_Carteira_Agrupada = New frm_Rel_Faturamento  'inserido Em 20/01/2017

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Carteira_Agrupada, "frm_Rel_Faturamento_Carteira_Agrupada", "Relatório de Faturamento Carteira - Agrupada", "Faturamento", "Carteira - Agrup.", 1)


    End Sub

    ''' <summary>
    ''' Opens the fiscal-coupon version of the grouped payment-method report. It reuses the exact
    ''' sixth caption of the billing version, so the title, key and fifth caption are what tell the
    ''' two apart.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento_Agrupada_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento_Agrupada.Click

        frm_Rel_Faturamento_Cupom_Fiscal_Forma_de_Pagamento_Agrupada = New frm_Rel_Faturamento  'inserido Em 26/01/2017

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Forma_de_Pagamento_Agrupada, "frm_Rel_Faturamento_Cupom_Fiscal_Forma_de_Pagamento_Agrupada", "Relatório de Cupom Fiscal Forma de Pagamento - Agrupada", "Cupom Fiscal", "Forma de Pagamento - Agrup.", 1)


    End Sub

    ''' <summary>
    ''' Opens the grouped portfolio report for fiscal coupons. It mirrors the billing portfolio
    ''' handler, with "Cupom Fiscal" in place of "Faturamento".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira_Agrupada_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira_Agrupada.Click

        frm_Rel_Faturamento_Cupom_Fiscal_Carteira_Agrupada = New frm_Rel_Faturamento  'inserido Em 26/01/2017

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Cupom_Fiscal_Carteira_Agrupada, "frm_Rel_Faturamento_Cupom_Fiscal_Carteira_Agrupada", "Relatório de Cupom Fiscal Carteira - Agrupada", "Cupom Fiscal", "Carteira - Agrup.", 1)

    End Sub

    ''' <summary>
    ''' Opens service orders by attendance type, shortened in the sixth caption to "Tipo Atend.".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Ordens_Servico_Tipo_Atendimento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Ordens_Servico_Tipo_Atendimento.Click

        frm_Rel_Faturamento_Ordem_de_Servico_Tipo_Atendimento = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Ordem_de_Servico_Tipo_Atendimento, "frm_Rel_Faturamento_Ordem_de_Servico_Tipo_Atendimento", "Relatório de Ordem de Serviço por Tipo de Atendimento", "Ordem de Serviço", "Tipo Atend.", 1)


    End Sub
    ''' <summary>
    ''' Opens the order map by customer. This handler and the two that follow share the title prefix
    ''' and the fifth caption "Pedidos", differing only in the map criterion.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Mapa_Cliente_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Mapa_Cliente.Click

        frm_Rel_Faturamento_Pedidos_Mapa_Cliente = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Mapa_Cliente, "frm_Rel_Faturamento_Pedidos_Mapa_Cliente", "Relatório de Pedidos - Mapa por Cliente", "Pedidos", "Mapa por Cliente", 1)


    End Sub
    ''' <summary>
    ''' Opens the order map by product, the second of the three order map handlers.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Mapa_Produto_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Mapa_Produto.Click

        frm_Rel_Faturamento_Pedidos_Mapa_Produto = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Mapa_Produto, "frm_Rel_Faturamento_Pedidos_Mapa_Produto", "Relatório de Pedidos - Mapa por Produto", "Pedidos", "Mapa por Produto", 1)

    End Sub

    ''' <summary>
    ''' Opens the order map by salesperson, the last of the three order map handlers.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Mapa_Vendedor_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Mapa_Vendedor.Click

        frm_Rel_Faturamento_Pedidos_Mapa_Vendedor = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Mapa_Vendedor, "frm_Rel_Faturamento_Pedidos_Mapa_Vendedor", "Relatório de Pedidos - Mapa por Vendedor", "Pedidos", "Mapa por Vendedor", 1)

    End Sub

    ''' <summary>
    ''' Opens the orders report by stock nature. Its field and key drop the "de" that appears in the
    ''' menu item name.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Pedidos_Natureza_de_Estoque_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Pedidos_Natureza_de_Estoque.Click

        frm_Rel_Faturamento_Pedidos_Natureza_Estoque = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Pedidos_Natureza_Estoque, "frm_Rel_Faturamento_Pedidos_Natureza_Estoque", "Relatório de Pedidos - Natureza de Estoque", "Pedidos", "Natureza de Estoque", 1)

    End Sub

    ''' <summary>
    ''' Opens the contract values report. Like the entity report, its field and key use the
    ''' Contratos_Gestao prefix that the menu item name lacks.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Contratos_Valores_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Contratos_Valores.Click

        frm_Rel_Faturamento_Contratos_Gestao_Valores = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Contratos_Gestao_Valores, "frm_Rel_Faturamento_Contratos_Gestao_Valores", "Relatório de Contratos por Entidade/Valroes", "Contratos", "Valores", 1)

    End Sub

    ''' <summary>
    ''' Opens the contracts header report, with "Contratos" and "Cabeçalho" as its caption pair.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Contratos_Cabecalho_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Contratos_Cabecalho.Click


        frm_Rel_Faturamento_Contratos_Cabecalho = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Contratos_Cabecalho, "frm_Rel_Faturamento_Contratos_Cabecalho", "Relatório de Contratos - Cabeçalho", "Contratos", "Cabeçalho", 1)

    End Sub

    ''' <summary>
    ''' Opens the contracts detail report, following the same pattern as the header report above.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Contratos_Detalhamento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Contratos_Detalhamento.Click

        frm_Rel_Faturamento_Contratos_Detalhamento = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Contratos_Detalhamento, "frm_Rel_Faturamento_Contratos_Detalhamento", "Relatório de Contratos - Detalhamento", "Contratos", "Detalhamento", 1)

    End Sub

    ''' <summary>
    ''' Opens the invoice print and delivery confirmation report. The field and key say
    ''' Confirmacao_Impressao_Entrega while the menu item says Confirmacao_Impressa_Entrega.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_Confirmacao_Impressa_Entrega_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_Confirmacao_Impressa_Entrega.Click

        frm_Rel_Faturamento_Confirmacao_Impressao_Entrega = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Confirmacao_Impressao_Entrega, "frm_Rel_Faturamento_Confirmacao_Impressao_Entrega", "Relatório de Confirmação de Impressão/Entrega NF", "Confirmação NF", "Impressão/Entrega", 1)

    End Sub
    ''' <summary>
    ''' Opens the standard ABC curve report. It and every ABC variant below pass the identical
    ''' title, so the sixth caption is the only string besides the key that separates them.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Padrao_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Padrao.Click

        frm_Rel_Faturamento_Curva_ABC = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Curva_ABC, "frm_Rel_Faturamento_Curva_ABC", "Relatório de Faturamento - Curva ABC", "Faturamento", "C. ABC", 1)

    End Sub
    ''' <summary>
    ''' Opens the ABC curve by value. Only "C. ABC - Valor" and the key distinguish it from the
    ''' standard curve.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Valor_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Valor.Click

        frm_Rel_Faturamento_Curva_ABC_Valor = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Curva_ABC_Valor, "frm_Rel_Faturamento_Curva_ABC_Valor", "Relatório de Faturamento - Curva ABC", "Faturamento", "C. ABC - Valor", 1)

    End Sub
    ''' <summary>
    ''' Opens the ABC curve by quantity, marked by the sixth caption "C. ABC - Qtde".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Qtde_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Qtde.Click

        frm_Rel_Faturamento_Curva_ABC_Qtde = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Curva_ABC_Qtde, "frm_Rel_Faturamento_Curva_ABC_Qtde", "Relatório de Faturamento - Curva ABC", "Faturamento", "C. ABC - Qtde", 1)

    End Sub
    ''' <summary>
    ''' Opens the ABC curve by product group value. The assignment and call sit inside a commented
    ''' block but run unconditionally like the others.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Valor_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Valor.Click

        ' 24/02/2023 Chamado #63825'
        frm_Rel_Faturamento_Curva_ABC_Grupo_Valor = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Curva_ABC_Grupo_Valor, "frm_Rel_Faturamento_Curva_ABC_Grupo_Valor", "Relatório de Faturamento - Curva ABC", "Faturamento", "C. ABC - Grupo Valor", 1)
        'Fim'

    End Sub
    ''' <summary>
    ''' Opens the ABC curve by product group quantity, the quantity counterpart of the group value
    ''' handler above.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Qtde_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Qtde.Click

        ' 24/02/2023 Chamado #64410'
        frm_Rel_Faturamento_Curva_ABC_Grupo_Qtde = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Curva_ABC_Grupo_Qtde, "frm_Rel_Faturamento_Curva_ABC_Grupo_Qtde", "Relatório de Faturamento - Curva ABC", "Faturamento", "C. ABC - Grupo Qtde", 1)
        'Fim'

    End Sub
    ''' <summary>
    ''' Opens the ABC curve by subgroup value. The sixth caption abbreviates subgroup to "SubG.",
    ''' though the field and key spell it out in full.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Valor_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Valor.Click

        ' 24/02/2023 Chamado #63825'
        frm_Rel_Faturamento_Curva_ABC_SubGrupo_Valor = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Curva_ABC_SubGrupo_Valor, "frm_Rel_Faturamento_Curva_ABC_SubGrupo_Valor", "Relatório de Faturamento - Curva ABC", "Faturamento", "C. ABC - SubG. Valor", 1)
        'Fim'

    End Sub
    ''' <summary>
    ''' Opens the ABC curve by subgroup quantity, completing the value and quantity pair for
    ''' subgroups.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Qtde_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Qtde.Click

        ' 24/02/2023 Chamado #64410'
        frm_Rel_Faturamento_Curva_ABC_SubGrupo_Qtde = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Curva_ABC_SubGrupo_Qtde, "frm_Rel_Faturamento_Curva_ABC_SubGrupo_Qtde", "Relatório de Faturamento - Curva ABC", "Faturamento", "C. ABC - SubG. Qtde", 1)
        'Fim'

    End Sub

    ''' <summary>
    ''' Opens the commissions-on-receipt report for the vendor indicator. The sixth caption
    ''' abbreviates this to "Recebimento - Vend. Indic.".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Comissao_Recebimento_Vendedor_Indicador_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Comissao_Recebimento_Vendedor_Indicador.Click

        frm_Rel_Faturamento_Comissoes_Recebimento_Vendedor_Indicador = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Comissoes_Recebimento_Vendedor_Indicador, "frm_Rel_Faturamento_Comissoes_Recebimento_Vendedor_Indicador", "Relatório de Comissões por Recebimento", "Comissões", "Recebimento - Vend. Indic.", 1)

    End Sub

    ''' <summary>
    ''' Opens the customer movement history by purchase periodicity. The title wording, "Relatório
    ''' faturamento", differs from the "Relatório de" form used elsewhere, and the captions are
    ''' "Histórico de Movimentação" and "Entidade - Periodicidade".
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Periodicidade_Compra_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Periodicidade_Compra.Click

        frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Periodicidade_Compra = New frm_Rel_Faturamento  'Inserido Em 12/08/2016

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Periodicidade_Compra, "frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Periodicidade_Compra", "Relatório faturamento, Histórico Movimentação Periodicidade", "Histórico de Movimentação", "Entidade - Periodicidade", 1)

    End Sub

    ''' <summary>
    ''' Opens the commissions-on-billing report for the vendor indicator. It is the billing
    ''' counterpart of the receipt handler above, with the same title structure.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Comissao_Faturamento_Vendedor_Indicador_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Comissao_Faturamento_Vendedor_Indicador.Click

        frm_Rel_Faturamento_Comissoes_Faturamento_Vendedor_Indicador = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Comissoes_Faturamento_Vendedor_Indicador, "frm_Rel_Faturamento_Comissoes_Faturamento_Vendedor_Indicador", "Relatório de Comissões por Faturamento", "Comissões", "Faturamento - Vend. Indic.", 1)

    End Sub
    ''' <summary>
    ''' Opens the ABC curve by brand value, using the same shared ABC title as the other curve
    ''' reports.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Valor_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Valor.Click

        frm_Rel_Faturamento_Curva_ABC_Marca_Valor = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Curva_ABC_Marca_Valor, "frm_Rel_Faturamento_Curva_ABC_Marca_Valor", "Relatório de Faturamento - Curva ABC", "Faturamento", "C. ABC - Marca Valor", 1)

    End Sub
    ''' <summary>
    ''' Opens the ABC curve by brand quantity, paired with the brand value handler above.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Qtde_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Qtde.Click

        frm_Rel_Faturamento_Curva_ABC_Marca_Qtde = New frm_Rel_Faturamento

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Curva_ABC_Marca_Qtde, "frm_Rel_Faturamento_Curva_ABC_Marca_Qtde", "Relatório de Faturamento - Curva ABC", "Faturamento", "C. ABC - Marca Qtde", 1)

    End Sub
    ''' <summary>
    ''' Opens the authorized discounts report for budgets. The assignment and call are adjacent here
    ''' with no blank line, but they keep the same order as every other handler.
    ''' </summary>
    Private Sub mnu_Faturamento_Relatorios_Orcamentos_Descontos_Autorizados_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Orcamentos_Descontos_Autorizados.Click

        ' 19/01/2024 '
        frm_Rel_Faturamento_Orcamentos_Desconto_Autorizado = New frm_Rel_Faturamento
        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Orcamentos_Desconto_Autorizado, "frm_Rel_Faturamento_Orcamentos_Desconto_Autorizado", "Relatório de Orçamento - Descontos Autorizados", "Orçamentos", "Descontos Autorizados", 1)
        'Fim'

    End Sub

    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_Todos_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_Todos.Click

        frm_Rel_Cadastros_Entidades_Todos = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Todos, "frm_Rel_Cadastros_Entidades_Todos", "Relatório de Cadastro de Entidades", "Entidades", "Todos", 1)

    End Sub


    ''' <summary>
    ''' Opens the customer registration report. It shares the fifth caption "Entidades" with the
    ''' other entity handlers.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes.Click

        frm_Rel_Cadastros_Entidades_Clientes = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes, "frm_Rel_Cadastros_Entidades_Clientes", "Relatório de Cadastro de Clientes", "Entidades", "Clientes", 1)

    End Sub

    ''' <summary>
    ''' Opens the customers-by-salesperson registration report. The menu name joins
    ''' ClientesVendedores, while the field and key separate them as Clientes_Vendedor.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesVendedores_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesVendedores.Click

        frm_Rel_Cadastros_Entidades_Clientes_Vendedor = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes_Vendedor, "frm_Rel_Cadastros_Entidades_Clientes_Vendedor", "Relatório de Cadastro de Entidades - Cliente Vendedores", "Entidades", "Clientes - Vendedor", 1)

    End Sub

    ''' <summary>
    ''' Opens customer registrations by type, with "Clientes - Tipo" as the sixth caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesTipo_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesTipo.Click

        frm_Rel_Cadastros_Entidades_Clientes_Tipo = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes_Tipo, "frm_Rel_Cadastros_Entidades_Clientes_Tipo", "Relatório de Cadastro de Entidades Cliente - Tipo", "Entidades", "Clientes - Tipo", 1)

    End Sub

    ''' <summary>
    ''' Opens the supplier registration report, with "Fornecedores" as the sixth caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_Fornecedores_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_Fornecedores.Click

        frm_Rel_Cadastros_Entidades_Fornecedores = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Fornecedores, "frm_Rel_Cadastros_Entidades_Fornecedores", "Relatório de Cadastro de Fornecedores", "Entidades", "Fornecedores", 1)

    End Sub

    ''' <summary>
    ''' Opens the carrier registration report, with "Transportadores" as the sixth caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_Transportadores_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_Transportadores.Click

        frm_Rel_Cadastros_Entidades_Transportadores = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Transportadores, "frm_Rel_Cadastros_Entidades_Transportadores", "Relatório de Cadastro de Transportadores", "Entidades", "Transportadores", 1)

    End Sub

    ''' <summary>
    ''' Opens the salesperson registration report, with "Vendedores" as the sixth caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_Vendedores_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_Vendedores.Click

        frm_Rel_Cadastros_Entidades_Vendedores = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Vendedores, "frm_Rel_Cadastros_Entidades_Vendedores", "Relatório de Cadastro de Vendedores", "Entidades", "Vendedores", 1)

    End Sub

    ''' <summary>
    ''' Opens the employee registration report, with "Funcionários" as the sixth caption.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_Funcionarios_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_Funcionarios.Click

        frm_Rel_Cadastros_Entidades_Funcionarios = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Funcionarios, "frm_Rel_Cadastros_Entidades_Funcionarios", "Relatório de Cadastro de Funcionários", "Entidades", "Funcionários", 1)

    End Sub

    ''' <summary>
    ''' Opens the user registration report. Its title is identical to the permissions handler below,
    ''' so the sixth caption "Cadastro" and the key are what differ.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Usuarios_Cadastro_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Usuarios_Cadastro.Click

        frm_Rel_Cadastros_Usuarios_Cadastro = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Usuarios_Cadastro, "frm_Rel_Cadastros_Usuarios_Cadastro", "Relatório de Cadastro de Usuários", "Usuários", "Cadastro", 1)

    End Sub

    ''' <summary>
    ''' Opens the user permissions report, sharing its title and fifth caption "Usuários" with the
    ''' handler above.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Usuarios_Permissoes_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Usuarios_Permissoes.Click

        frm_Rel_Cadastros_Usuarios_Permissoes = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Usuarios_Permissoes, "frm_Rel_Cadastros_Usuarios_Permissoes", "Relatório de Cadastro de Usuários", "Usuários", "Permissões", 1)

    End Sub

    ''' <summary>
    ''' Opens customer registrations by city. Unlike the orders-by-city billing report, it passes 1
    ''' as the last argument.
    ''' </summary>
    Private Sub mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesCidade_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesCidade.Click

        frm_Rel_Cadastros_Entidades_Clientes_Cidade = New frm_Rel_Cadastros

        Call CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes_Cidade, "frm_Rel_Cadastros_Entidades_Clientes_Cidade", "Relatório de Cadastro de Entidades Cliente - Cidade", "Entidades", "Clientes - Cidade", 1)

    End Sub

End Class
