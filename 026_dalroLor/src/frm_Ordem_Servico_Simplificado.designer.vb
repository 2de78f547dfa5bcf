Partial Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Ordem_Servico_Simplificado))
        bar_Menu = New ToolStrip()
        btn_Novo = New ToolStripButton()
        btn_Editar = New ToolStripButton()
        btn_Excluir = New ToolStripButton()
        separador1 = New ToolStripSeparator()
        btn_Pesquisar = New ToolStripButton()
        btn_Imprimir = New ToolStripDropDownButton()
        btn_ImprimirOrdemDeServico = New ToolStripMenuItem()
        btn_Imprimir_DAV = New ToolStripMenuItem()
        btn_ImprimirEtiquetas = New ToolStripMenuItem()
        ImprimirRomaneioToolStripMenuItem = New ToolStripSeparator()
        btn_Imprimir_Romaneio = New ToolStripMenuItem()
        separador2 = New ToolStripSeparator()
        btn_Salvar = New ToolStripButton()
        btn_Cancelar = New ToolStripButton()
        separador3 = New ToolStripSeparator()
        btn_Ajuda = New ToolStripButton()
        btn_Informacao = New ToolStripButton()
        separador4 = New ToolStripSeparator()
        btn_Sair = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        btn_Detalhamento = New ToolStripDropDownButton()
        btn_Detalhamento_Servico = New ToolStripMenuItem()
        btn_Detalhamento_Produtos = New ToolStripMenuItem()
        btnDetalhamentoParcelas = New ToolStripMenuItem()
        btnDetalhamentoManobras = New ToolStripMenuItem()
        btn_etalhamento_Materia_Prima = New ToolStripMenuItem()
        btn_Detalhamento_Produtos_Servicos = New ToolStripMenuItem()
        btn_Atualizar_Valor_Ultima_Cotacao = New ToolStripMenuItem()
        ToolStripMenuItem2 = New ToolStripSeparator()
        btn_GerarOrdemDeProducao = New ToolStripMenuItem()
        btn_Gerar_Nota_Fiscal_Entrada_Outras_NF = New ToolStripMenuItem()
        btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF = New ToolStripMenuItem()
        btn_Gerar_Requisicao_Produtos = New ToolStripMenuItem()
        ToolStripMenuItem1 = New ToolStripSeparator()
        btn_Nova_Anotacao_Agenda = New ToolStripMenuItem()
        btn_Abrir_Agenda_Compromissos = New ToolStripMenuItem()
        btn_Itens_NF_Entrada_Vinculados = New ToolStripMenuItem()
        ToolStripMenuItem3 = New ToolStripSeparator()
        btn_Rastreamento = New ToolStripMenuItem()
        ToolStripSeparator2 = New ToolStripSeparator()
        btn_Importar_Doc = New ToolStripButton()
        btn_Historico_Alteracoes = New ToolStripButton()
        btn_Custos = New ToolStripButton()
        ToolStripSeparator3 = New ToolStripSeparator()
        btn_Finalizar = New ToolStripButton()
        btn_Cancelar_OS = New ToolStripButton()
        btn_Copiar = New ToolStripButton()
        btn_Orcamento = New ToolStripButton()
        btn_Nota = New ToolStripButton()
        btn_Gerar_Pedido = New ToolStripButton()
        Label1 = New Label()
        Label15 = New Label()
        lbl_Carteira = New Label()
        btn_Carteira = New Button()
        txt_Carteira = New TextBox()
        lbl_FrPagto = New Label()
        btn_FrPagto = New Button()
        txt_FrPagto = New TextBox()
        Label2 = New Label()
        gb_Totais = New GroupBox()
        Label10 = New Label()
        ed_VlDesconto_Servicos = New TextBox()
        Label29 = New Label()
        ed_VlServicos = New TextBox()
        Label31 = New Label()
        ed_VlProdutos = New TextBox()
        Label12 = New Label()
        ed_VlDesconto_Itens = New TextBox()
        Label25 = New Label()
        ed_VlTotalNF = New TextBox()
        Label27 = New Label()
        ed_NrItens = New TextBox()
        txt_OBS = New TextBox()
        txt_DtEmissao = New TextBox()
        pnl_Principal = New Panel()
        Panel37 = New Panel()
        txt_Observacoes_Transporte = New TextBox()
        Label33 = New Label()
        Panel32 = New Panel()
        txt_Observacoes_Internas = New TextBox()
        Label28 = New Label()
        Panel31 = New Panel()
        Panel30 = New Panel()
        txt_PrDesconto = New TextBox()
        Label20 = New Label()
        Panel29 = New Panel()
        txt_VlDesconto = New TextBox()
        Label13 = New Label()
        Panel28 = New Panel()
        cmb_Enviar = New ComboBox()
        Label26 = New Label()
        Panel27 = New Panel()
        txt_NrRenavam = New TextBox()
        Label9 = New Label()
        Panel26 = New Panel()
        txt_Ano_Modelo = New TextBox()
        Label8 = New Label()
        Panel25 = New Panel()
        txt_Ano_Fabricacao = New TextBox()
        Label4 = New Label()
        Panel24 = New Panel()
        txt_NrSerie = New TextBox()
        Label22 = New Label()
        pnl_Tabela_Preco = New Panel()
        lkb_Tabela_Preco = New LinkLabel()
        txt_Tabela_Preco = New TextBox()
        btn_Tabela_Preco = New Button()
        lbl_Tabela_Preco = New Label()
        Panel34 = New Panel()
        lkb_Terceiro = New LinkLabel()
        txt_Terceiro = New TextBox()
        btn_Terceiro = New Button()
        lbl_Terceiro = New Label()
        Panel33 = New Panel()
        lkb_Obra = New LinkLabel()
        lbl_Obra = New Label()
        txt_Obra = New TextBox()
        btn_Obra = New Button()
        Panel35 = New Panel()
        txt_DtGarantia = New TextBox()
        Label23 = New Label()
        Panel23 = New Panel()
        txt_Modelo = New TextBox()
        btn_Modelo = New Button()
        lbl_Modelo = New Label()
        lkb_Modelo = New LinkLabel()
        Panel22 = New Panel()
        txt_Marca = New TextBox()
        btn_Marca = New Button()
        lbl_Marca = New Label()
        lkb_Marca = New LinkLabel()
        Panel21 = New Panel()
        lkb_Equipamento = New LinkLabel()
        txt_Equipamento = New TextBox()
        btn_Equipamento = New Button()
        lbl_Equipamento = New TextBox()
        Panel18 = New Panel()
        txt_Quilometragem = New TextBox()
        Label30 = New Label()
        Panel17 = New Panel()
        txt_NrPrisma = New TextBox()
        Label7 = New Label()
        lbl_Nota_Compra_Terceiros = New Label()
        Panel16 = New Panel()
        txt_NrBloco = New TextBox()
        Label36 = New Label()
        lbl_Nota_Entrada_Outras = New Label()
        Panel15 = New Panel()
        txt_DtLancamento = New TextBox()
        Label34 = New Label()
        lbl_Nota_Devolucao_Outras = New Label()
        Panel14 = New Panel()
        lbl_Orcamento = New Label()
        pnlCotacao = New Panel()
        txt_VlCotacao = New TextBox()
        Label11 = New Label()
        pnl_Moeda = New Panel()
        txt_Moeda = New TextBox()
        btn_Moeda = New Button()
        lbl_Moeda = New Label()
        label_Moeda = New Label()
        Panel20 = New Panel()
        txt_HrEntrega = New TextBox()
        Label38 = New Label()
        Panel19 = New Panel()
        txt_DtEntrega = New TextBox()
        Label14 = New Label()
        pnl_PrazoEntrega = New Panel()
        txt_PrEntrega = New TextBox()
        Label17 = New Label()
        btn_PrEntrega = New Button()
        lbl_PrEntrega = New Label()
        Panel36 = New Panel()
        lkb_Indicador_Venda = New LinkLabel()
        txt_Vendedor_Indicador_Venda = New TextBox()
        btn_Indicador_Venda = New Button()
        lbl_Vendedor_Indicador_Venda = New Label()
        Panel13 = New Panel()
        lkb_Vendedor = New LinkLabel()
        txt_Vendedor = New TextBox()
        btn_Vendedor = New Button()
        lbl_Vendedor = New Label()
        lbkSaldoVendedor = New Label()
        Panel12 = New Panel()
        btnFormasMultiplasPagamento = New Button()
        lkb_Forma_Pagamento = New LinkLabel()
        Panel11 = New Panel()
        lkb_Carteira = New LinkLabel()
        Panel10 = New Panel()
        txt_HrChegada = New TextBox()
        Label40 = New Label()
        Panel9 = New Panel()
        txt_DtChegada = New TextBox()
        Label39 = New Label()
        Panel8 = New Panel()
        txt_Veiculo = New TextBox()
        lbl_Veiculo = New Label()
        btn_Veiculo = New Button()
        lkb_Veiculo = New LinkLabel()
        Panel7 = New Panel()
        txt_NrTelefone = New TextBox()
        Label6 = New Label()
        Panel6 = New Panel()
        btn_Contato = New Button()
        txt_Contato = New TextBox()
        Label3 = New Label()
        Panel5 = New Panel()
        txt_Cliente_Digitado = New TextBox()
        txt_Cliente = New TextBox()
        btn_Cliente = New Button()
        lbl_Cliente = New Label()
        lkb_Cliente = New LinkLabel()
        Panel4 = New Panel()
        txt_Status_Situacao = New TextBox()
        btn_Status_Situacao = New Button()
        lbl_Status_Situacao = New Label()
        Label18 = New Label()
        Panel3 = New Panel()
        txt_NrPlaca = New TextBox()
        Label5 = New Label()
        Panel2 = New Panel()
        ed_Status = New TextBox()
        Label24 = New Label()
        lbl_Status = New Label()
        Panel1 = New Panel()
        txt_Tipo_Atendimento = New TextBox()
        lbl_Tipo_Atendimento = New Label()
        btn_Tipo_Atendimento = New Button()
        Label16 = New Label()
        lay_Produto = New Panel()
        txt_Codigo = New TextBox()
        lbl_Cod = New Label()
        stb_Usuarios = New StatusStrip()
        ed_DtCadastro = New ToolStripStatusLabel()
        lbl_DtCadastro = New ToolStripStatusLabel()
        ed_Usuario_Cadastro = New ToolStripStatusLabel()
        lbl_Usuario = New ToolStripStatusLabel()
        ed_DtAtualizacao = New ToolStripStatusLabel()
        lbl_DtAtualizacao = New ToolStripStatusLabel()
        ed_Usuario_Atualizou = New ToolStripStatusLabel()
        lbl_UsuarioAt = New ToolStripStatusLabel()
        ed_DtAutorizacao_Credito = New ToolStripStatusLabel()
        lbl_DtAutorizacao_Credito = New ToolStripStatusLabel()
        ed_Usuario_Autorizou_Credito = New ToolStripStatusLabel()
        lbl_Usuario_Autorizou_Credito = New ToolStripStatusLabel()
        bar_Menu.SuspendLayout()
        gb_Totais.SuspendLayout()
        pnl_Principal.SuspendLayout()
        Panel37.SuspendLayout()
        Panel32.SuspendLayout()
        Panel31.SuspendLayout()
        Panel30.SuspendLayout()
        Panel29.SuspendLayout()
        Panel28.SuspendLayout()
        Panel27.SuspendLayout()
        Panel26.SuspendLayout()
        Panel25.SuspendLayout()
        Panel24.SuspendLayout()
        pnl_Tabela_Preco.SuspendLayout()
        Panel34.SuspendLayout()
        Panel33.SuspendLayout()
        Panel35.SuspendLayout()
        Panel23.SuspendLayout()
        Panel22.SuspendLayout()
        Panel21.SuspendLayout()
        Panel18.SuspendLayout()
        Panel17.SuspendLayout()
        Panel16.SuspendLayout()
        Panel15.SuspendLayout()
        Panel14.SuspendLayout()
        pnlCotacao.SuspendLayout()
        pnl_Moeda.SuspendLayout()
        Panel20.SuspendLayout()
        Panel19.SuspendLayout()
        pnl_PrazoEntrega.SuspendLayout()
        Panel36.SuspendLayout()
        Panel13.SuspendLayout()
        Panel12.SuspendLayout()
        Panel11.SuspendLayout()
        Panel10.SuspendLayout()
        Panel9.SuspendLayout()
        Panel8.SuspendLayout()
        Panel7.SuspendLayout()
        Panel6.SuspendLayout()
        Panel5.SuspendLayout()
        Panel4.SuspendLayout()
        Panel3.SuspendLayout()
        Panel2.SuspendLayout()
        Panel1.SuspendLayout()
        lay_Produto.SuspendLayout()
        stb_Usuarios.SuspendLayout()
        SuspendLayout()
        ' 
        ' bar_Menu
        ' 
        bar_Menu.BackColor = SystemColors.ButtonFace
        bar_Menu.Items.AddRange(New ToolStripItem() {btn_Novo, btn_Editar, btn_Excluir, separador1, btn_Pesquisar, btn_Imprimir, separador2, btn_Salvar, btn_Cancelar, separador3, btn_Ajuda, btn_Informacao, separador4, btn_Sair, ToolStripSeparator1, btn_Detalhamento, ToolStripSeparator2, btn_Importar_Doc, btn_Historico_Alteracoes, btn_Custos, ToolStripSeparator3, btn_Finalizar, btn_Cancelar_OS, btn_Copiar, btn_Orcamento, btn_Nota, btn_Gerar_Pedido})
        bar_Menu.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
        bar_Menu.Location = New Point(0, 0)
        bar_Menu.Name = "bar_Menu"
        bar_Menu.RenderMode = ToolStripRenderMode.System
        bar_Menu.Size = New Size(1262, 25)
        bar_Menu.TabIndex = 0
        ' 
        ' btn_Novo
        ' 
        btn_Novo.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), Image)
        btn_Novo.ImageTransparentColor = Color.Magenta
        btn_Novo.Name = "btn_Novo"
        btn_Novo.Size = New Size(23, 22)
        ' 
        ' btn_Editar
        ' 
        btn_Editar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), Image)
        btn_Editar.ImageTransparentColor = Color.Magenta
        btn_Editar.Name = "btn_Editar"
        btn_Editar.Size = New Size(23, 22)
        ' 
        ' btn_Excluir
        ' 
        btn_Excluir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), Image)
        btn_Excluir.ImageTransparentColor = Color.Magenta
        btn_Excluir.Name = "btn_Excluir"
        btn_Excluir.Size = New Size(23, 22)
        ' 
        ' separador1
        ' 
        separador1.Name = "separador1"
        separador1.Size = New Size(6, 25)
        ' 
        ' btn_Pesquisar
        ' 
        btn_Pesquisar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), Image)
        btn_Pesquisar.ImageTransparentColor = Color.Magenta
        btn_Pesquisar.Name = "btn_Pesquisar"
        btn_Pesquisar.Size = New Size(23, 22)
        ' 
        ' btn_Imprimir
        ' 
        btn_Imprimir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Imprimir.DropDownItems.AddRange(New ToolStripItem() {btn_ImprimirOrdemDeServico, btn_Imprimir_DAV, btn_ImprimirEtiquetas, ImprimirRomaneioToolStripMenuItem, btn_Imprimir_Romaneio})
        btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), Image)
        btn_Imprimir.ImageTransparentColor = Color.Magenta
        btn_Imprimir.Name = "btn_Imprimir"
        btn_Imprimir.Size = New Size(29, 22)
        ' 
        ' btn_ImprimirOrdemDeServico
        ' 
        btn_ImprimirOrdemDeServico.Name = "btn_ImprimirOrdemDeServico"
        btn_ImprimirOrdemDeServico.Size = New Size(332, 22)
        btn_ImprimirOrdemDeServico.Text = "Imprimir Ordem de Serviço"
        ' 
        ' btn_Imprimir_DAV
        ' 
        btn_Imprimir_DAV.Name = "btn_Imprimir_DAV"
        btn_Imprimir_DAV.Size = New Size(332, 22)
        btn_Imprimir_DAV.Text = "Imprimir Documento Auxiliar de Venda - DAV-OS"
        ' 
        ' btn_ImprimirEtiquetas
        ' 
        btn_ImprimirEtiquetas.Name = "btn_ImprimirEtiquetas"
        btn_ImprimirEtiquetas.Size = New Size(332, 22)
        btn_ImprimirEtiquetas.Text = "Imprimir Etiquetas"
        ' 
        ' ImprimirRomaneioToolStripMenuItem
        ' 
        ImprimirRomaneioToolStripMenuItem.Name = "ImprimirRomaneioToolStripMenuItem"
        ImprimirRomaneioToolStripMenuItem.Size = New Size(329, 6)
        ' 
        ' btn_Imprimir_Romaneio
        ' 
        btn_Imprimir_Romaneio.Name = "btn_Imprimir_Romaneio"
        btn_Imprimir_Romaneio.Size = New Size(332, 22)
        btn_Imprimir_Romaneio.Text = "Imprimir Romaneio"
        ' 
        ' separador2
        ' 
        separador2.Name = "separador2"
        separador2.Size = New Size(6, 25)
        ' 
        ' btn_Salvar
        ' 
        btn_Salvar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), Image)
        btn_Salvar.ImageTransparentColor = Color.Magenta
        btn_Salvar.Name = "btn_Salvar"
        btn_Salvar.Size = New Size(23, 22)
        ' 
        ' btn_Cancelar
        ' 
        btn_Cancelar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), Image)
        btn_Cancelar.ImageTransparentColor = Color.Magenta
        btn_Cancelar.Name = "btn_Cancelar"
        btn_Cancelar.Size = New Size(23, 22)
        ' 
        ' separador3
        ' 
        separador3.Name = "separador3"
        separador3.Size = New Size(6, 25)
        ' 
        ' btn_Ajuda
        ' 
        btn_Ajuda.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), Image)
        btn_Ajuda.ImageTransparentColor = Color.Magenta
        btn_Ajuda.Name = "btn_Ajuda"
        btn_Ajuda.Size = New Size(23, 22)
        ' 
        ' btn_Informacao
        ' 
        btn_Informacao.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), Image)
        btn_Informacao.ImageTransparentColor = Color.Magenta
        btn_Informacao.Name = "btn_Informacao"
        btn_Informacao.Size = New Size(23, 22)
        btn_Informacao.Text = "ToolStripButton4"
        ' 
        ' separador4
        ' 
        separador4.Name = "separador4"
        separador4.Size = New Size(6, 25)
        ' 
        ' btn_Sair
        ' 
        btn_Sair.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), Image)
        btn_Sair.ImageTransparentColor = Color.Magenta
        btn_Sair.Name = "btn_Sair"
        btn_Sair.Size = New Size(23, 22)
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 25)
        ' 
        ' btn_Detalhamento
        ' 
        btn_Detalhamento.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Detalhamento.DropDownItems.AddRange(New ToolStripItem() {btn_Detalhamento_Servico, btn_Detalhamento_Produtos, btnDetalhamentoParcelas, btnDetalhamentoManobras, btn_etalhamento_Materia_Prima, btn_Detalhamento_Produtos_Servicos, btn_Atualizar_Valor_Ultima_Cotacao, ToolStripMenuItem2, btn_GerarOrdemDeProducao, btn_Gerar_Nota_Fiscal_Entrada_Outras_NF, btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF, btn_Gerar_Requisicao_Produtos, ToolStripMenuItem1, btn_Nova_Anotacao_Agenda, btn_Abrir_Agenda_Compromissos, btn_Itens_NF_Entrada_Vinculados, ToolStripMenuItem3, btn_Rastreamento})
        btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), Image)
        btn_Detalhamento.ImageTransparentColor = Color.Magenta
        btn_Detalhamento.Name = "btn_Detalhamento"
        btn_Detalhamento.Size = New Size(29, 22)
        btn_Detalhamento.Text = "Detalhamento"
        ' 
        ' btn_Detalhamento_Servico
        ' 
        btn_Detalhamento_Servico.Name = "btn_Detalhamento_Servico"
        btn_Detalhamento_Servico.Size = New Size(330, 22)
        btn_Detalhamento_Servico.Text = "Detalhamento de Serviços"
        ' 
        ' btn_Detalhamento_Produtos
        ' 
        btn_Detalhamento_Produtos.Name = "btn_Detalhamento_Produtos"
        btn_Detalhamento_Produtos.Size = New Size(330, 22)
        btn_Detalhamento_Produtos.Text = "Detalhamento de Peças / Produtos"
        ' 
        ' btnDetalhamentoParcelas
        ' 
        btnDetalhamentoParcelas.Name = "btnDetalhamentoParcelas"
        btnDetalhamentoParcelas.Size = New Size(330, 22)
        btnDetalhamentoParcelas.Text = "Detalhamento de Parcelas"
        ' 
        ' btnDetalhamentoManobras
        ' 
        btnDetalhamentoManobras.Name = "btnDetalhamentoManobras"
        btnDetalhamentoManobras.Size = New Size(330, 22)
        btnDetalhamentoManobras.Text = "Detalhamento de Manobras"
        btnDetalhamentoManobras.ToolTipText = "Detalhamento de lançamento de manobras"
        btnDetalhamentoManobras.Visible = False
        ' 
        ' btn_etalhamento_Materia_Prima
        ' 
        btn_etalhamento_Materia_Prima.Name = "btn_etalhamento_Materia_Prima"
        btn_etalhamento_Materia_Prima.Size = New Size(330, 22)
        btn_etalhamento_Materia_Prima.Text = "Detalhamento de Matéria Prima"
        ' 
        ' btn_Detalhamento_Produtos_Servicos
        ' 
        btn_Detalhamento_Produtos_Servicos.Name = "btn_Detalhamento_Produtos_Servicos"
        btn_Detalhamento_Produtos_Servicos.Size = New Size(330, 22)
        btn_Detalhamento_Produtos_Servicos.Text = "Detalhamento de Peças / Produtos - Serviços"
        ' 
        ' btn_Atualizar_Valor_Ultima_Cotacao
        ' 
        btn_Atualizar_Valor_Ultima_Cotacao.Name = "btn_Atualizar_Valor_Ultima_Cotacao"
        btn_Atualizar_Valor_Ultima_Cotacao.Size = New Size(330, 22)
        btn_Atualizar_Valor_Ultima_Cotacao.Text = "Atualizar Valor da Cotação - Última Cotação"
        ' 
        ' ToolStripMenuItem2
        ' 
        ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        ToolStripMenuItem2.Size = New Size(327, 6)
        ' 
        ' btn_GerarOrdemDeProducao
        ' 
        btn_GerarOrdemDeProducao.Name = "btn_GerarOrdemDeProducao"
        btn_GerarOrdemDeProducao.Size = New Size(330, 22)
        btn_GerarOrdemDeProducao.Text = "Gerar Ordem de Produção"
        ' 
        ' btn_Gerar_Nota_Fiscal_Entrada_Outras_NF
        ' 
        btn_Gerar_Nota_Fiscal_Entrada_Outras_NF.Name = "btn_Gerar_Nota_Fiscal_Entrada_Outras_NF"
        btn_Gerar_Nota_Fiscal_Entrada_Outras_NF.Size = New Size(330, 22)
        btn_Gerar_Nota_Fiscal_Entrada_Outras_NF.Text = "Gerar Nota Fiscal Entrada - Outras NF"
        ' 
        ' btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF
        ' 
        btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF.Name = "btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF"
        btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF.Size = New Size(330, 22)
        btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF.Text = "Gerar Nota Fiscal Devolução - Outras NF"
        ' 
        ' btn_Gerar_Requisicao_Produtos
        ' 
        btn_Gerar_Requisicao_Produtos.Name = "btn_Gerar_Requisicao_Produtos"
        btn_Gerar_Requisicao_Produtos.Size = New Size(330, 22)
        btn_Gerar_Requisicao_Produtos.Text = "Gerar Requisição - Produtos"
        ' 
        ' ToolStripMenuItem1
        ' 
        ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        ToolStripMenuItem1.Size = New Size(327, 6)
        ' 
        ' btn_Nova_Anotacao_Agenda
        ' 
        btn_Nova_Anotacao_Agenda.Name = "btn_Nova_Anotacao_Agenda"
        btn_Nova_Anotacao_Agenda.Size = New Size(330, 22)
        btn_Nova_Anotacao_Agenda.Text = "Gerar Nova Anotação Agenda de Compromissos"
        ' 
        ' btn_Abrir_Agenda_Compromissos
        ' 
        btn_Abrir_Agenda_Compromissos.Name = "btn_Abrir_Agenda_Compromissos"
        btn_Abrir_Agenda_Compromissos.Size = New Size(330, 22)
        btn_Abrir_Agenda_Compromissos.Text = "Abrir Agenda de Compromissos"
        ' 
        ' btn_Itens_NF_Entrada_Vinculados
        ' 
        btn_Itens_NF_Entrada_Vinculados.Name = "btn_Itens_NF_Entrada_Vinculados"
        btn_Itens_NF_Entrada_Vinculados.Size = New Size(330, 22)
        btn_Itens_NF_Entrada_Vinculados.Text = "Itens NF Entrada Vinculados"
        ' 
        ' ToolStripMenuItem3
        ' 
        ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        ToolStripMenuItem3.Size = New Size(327, 6)
        ' 
        ' btn_Rastreamento
        ' 
        btn_Rastreamento.Name = "btn_Rastreamento"
        btn_Rastreamento.Size = New Size(330, 22)
        btn_Rastreamento.Text = "Rastreamento"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ' 
        ' btn_Importar_Doc
        ' 
        btn_Importar_Doc.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Importar_Doc.Image = CType(resources.GetObject("btn_Importar_Doc.Image"), Image)
        btn_Importar_Doc.ImageTransparentColor = Color.Magenta
        btn_Importar_Doc.Name = "btn_Importar_Doc"
        btn_Importar_Doc.Size = New Size(23, 22)
        btn_Importar_Doc.ToolTipText = "Importar / Scanear Documentos"
        ' 
        ' btn_Historico_Alteracoes
        ' 
        btn_Historico_Alteracoes.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), Image)
        btn_Historico_Alteracoes.ImageTransparentColor = Color.Magenta
        btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        btn_Historico_Alteracoes.Size = New Size(23, 22)
        btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        ' 
        ' btn_Custos
        ' 
        btn_Custos.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Custos.Image = CType(resources.GetObject("btn_Custos.Image"), Image)
        btn_Custos.ImageTransparentColor = Color.Magenta
        btn_Custos.Name = "btn_Custos"
        btn_Custos.Size = New Size(23, 22)
        btn_Custos.Text = "Desdobramento de Custos"
        ' 
        ' ToolStripSeparator3
        ' 
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New Size(6, 25)
        ' 
        ' btn_Finalizar
        ' 
        btn_Finalizar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Finalizar.Image = CType(resources.GetObject("btn_Finalizar.Image"), Image)
        btn_Finalizar.ImageTransparentColor = Color.Magenta
        btn_Finalizar.Name = "btn_Finalizar"
        btn_Finalizar.Size = New Size(23, 22)
        btn_Finalizar.ToolTipText = "Finalizar Ordem de Serviço"
        ' 
        ' btn_Cancelar_OS
        ' 
        btn_Cancelar_OS.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Cancelar_OS.Image = CType(resources.GetObject("btn_Cancelar_OS.Image"), Image)
        btn_Cancelar_OS.ImageTransparentColor = Color.Magenta
        btn_Cancelar_OS.Name = "btn_Cancelar_OS"
        btn_Cancelar_OS.Size = New Size(23, 22)
        btn_Cancelar_OS.ToolTipText = "Cancelar Ordem de Serviço"
        ' 
        ' btn_Copiar
        ' 
        btn_Copiar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), Image)
        btn_Copiar.ImageTransparentColor = Color.Magenta
        btn_Copiar.Name = "btn_Copiar"
        btn_Copiar.Size = New Size(23, 22)
        btn_Copiar.ToolTipText = "Copiar Registro Atual"
        ' 
        ' btn_Orcamento
        ' 
        btn_Orcamento.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Orcamento.Image = CType(resources.GetObject("btn_Orcamento.Image"), Image)
        btn_Orcamento.ImageTransparentColor = Color.Magenta
        btn_Orcamento.Name = "btn_Orcamento"
        btn_Orcamento.Size = New Size(23, 22)
        btn_Orcamento.ToolTipText = "Gerar Orçamento Dav do Lançamento Atual"
        ' 
        ' btn_Nota
        ' 
        btn_Nota.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Nota.Image = CType(resources.GetObject("btn_Nota.Image"), Image)
        btn_Nota.ImageTransparentColor = Color.Magenta
        btn_Nota.Name = "btn_Nota"
        btn_Nota.Size = New Size(23, 22)
        btn_Nota.ToolTipText = "Gerar Nota Fiscal"
        ' 
        ' btn_Gerar_Pedido
        ' 
        btn_Gerar_Pedido.DisplayStyle = ToolStripItemDisplayStyle.Image
        btn_Gerar_Pedido.Image = CType(resources.GetObject("btn_Gerar_Pedido.Image"), Image)
        btn_Gerar_Pedido.ImageTransparentColor = Color.Magenta
        btn_Gerar_Pedido.Name = "btn_Gerar_Pedido"
        btn_Gerar_Pedido.Size = New Size(23, 22)
        btn_Gerar_Pedido.ToolTipText = "Gerar Pedido"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.Location = New Point(57, 7)
        Label1.Name = "Label1"
        Label1.Size = New Size(77, 13)
        Label1.TabIndex = 4
        Label1.Text = "Lançamento"
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label15.Location = New Point(51, 7)
        Label15.Name = "Label15"
        Label15.Size = New Size(83, 13)
        Label15.TabIndex = 46
        Label15.Text = "Data Emissão"
        ' 
        ' lbl_Carteira
        ' 
        lbl_Carteira.AutoSize = True
        lbl_Carteira.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Carteira.Location = New Point(239, 7)
        lbl_Carteira.Name = "lbl_Carteira"
        lbl_Carteira.Size = New Size(64, 13)
        lbl_Carteira.TabIndex = 16
        lbl_Carteira.Text = "CARTEIRA"
        ' 
        ' btn_Carteira
        ' 
        btn_Carteira.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Carteira.Location = New Point(211, 2)
        btn_Carteira.Name = "btn_Carteira"
        btn_Carteira.Size = New Size(25, 23)
        btn_Carteira.TabIndex = 20
        btn_Carteira.TabStop = False
        btn_Carteira.Text = "..."
        btn_Carteira.TextAlign = ContentAlignment.BottomCenter
        btn_Carteira.UseVisualStyleBackColor = True
        ' 
        ' txt_Carteira
        ' 
        txt_Carteira.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Carteira.Location = New Point(151, 3)
        txt_Carteira.MaxLength = 9
        txt_Carteira.Name = "txt_Carteira"
        txt_Carteira.Size = New Size(60, 21)
        txt_Carteira.TabIndex = 19
        txt_Carteira.TextAlign = HorizontalAlignment.Center
        ' 
        ' lbl_FrPagto
        ' 
        lbl_FrPagto.AutoSize = True
        lbl_FrPagto.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_FrPagto.Location = New Point(260, 7)
        lbl_FrPagto.Name = "lbl_FrPagto"
        lbl_FrPagto.Size = New Size(136, 13)
        lbl_FrPagto.TabIndex = 19
        lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        ' 
        ' btn_FrPagto
        ' 
        btn_FrPagto.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_FrPagto.Location = New Point(211, 2)
        btn_FrPagto.Name = "btn_FrPagto"
        btn_FrPagto.Size = New Size(25, 23)
        btn_FrPagto.TabIndex = 22
        btn_FrPagto.TabStop = False
        btn_FrPagto.Text = "..."
        btn_FrPagto.TextAlign = ContentAlignment.BottomCenter
        btn_FrPagto.UseVisualStyleBackColor = True
        ' 
        ' txt_FrPagto
        ' 
        txt_FrPagto.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_FrPagto.Location = New Point(151, 3)
        txt_FrPagto.MaxLength = 9
        txt_FrPagto.Name = "txt_FrPagto"
        txt_FrPagto.Size = New Size(60, 21)
        txt_FrPagto.TabIndex = 21
        txt_FrPagto.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label2.Location = New Point(64, 4)
        Label2.Name = "Label2"
        Label2.Size = New Size(70, 13)
        Label2.TabIndex = 65
        Label2.Tag = "tag_obs"
        Label2.Text = "Observações"
        ' 
        ' gb_Totais
        ' 
        gb_Totais.BackColor = SystemColors.ButtonFace
        gb_Totais.Controls.Add(Label10)
        gb_Totais.Controls.Add(ed_VlDesconto_Servicos)
        gb_Totais.Controls.Add(Label29)
        gb_Totais.Controls.Add(ed_VlServicos)
        gb_Totais.Controls.Add(Label31)
        gb_Totais.Controls.Add(ed_VlProdutos)
        gb_Totais.Controls.Add(Label12)
        gb_Totais.Controls.Add(ed_VlDesconto_Itens)
        gb_Totais.Controls.Add(Label25)
        gb_Totais.Controls.Add(ed_VlTotalNF)
        gb_Totais.Controls.Add(Label27)
        gb_Totais.Controls.Add(ed_NrItens)
        gb_Totais.Dock = DockStyle.Bottom
        gb_Totais.Location = New Point(0, 686)
        gb_Totais.Name = "gb_Totais"
        gb_Totais.Size = New Size(1262, 63)
        gb_Totais.TabIndex = 1
        gb_Totais.TabStop = False
        gb_Totais.Text = "Valores Totais do Lançamento"
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label10.Location = New Point(151, 17)
        Label10.Name = "Label10"
        Label10.Size = New Size(110, 13)
        Label10.TabIndex = 106
        Label10.Text = "Vl. Desconto Serviços"
        ' 
        ' ed_VlDesconto_Servicos
        ' 
        ed_VlDesconto_Servicos.BackColor = SystemColors.Window
        ed_VlDesconto_Servicos.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_VlDesconto_Servicos.Location = New Point(150, 33)
        ed_VlDesconto_Servicos.Name = "ed_VlDesconto_Servicos"
        ed_VlDesconto_Servicos.Size = New Size(110, 21)
        ed_VlDesconto_Servicos.TabIndex = 105
        ed_VlDesconto_Servicos.Text = "0,00"
        ed_VlDesconto_Servicos.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label29
        ' 
        Label29.AutoSize = True
        Label29.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label29.Location = New Point(424, 17)
        Label29.Name = "Label29"
        Label29.Size = New Size(62, 13)
        Label29.TabIndex = 110
        Label29.Text = "Vl. Serviços"
        ' 
        ' ed_VlServicos
        ' 
        ed_VlServicos.BackColor = SystemColors.Window
        ed_VlServicos.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_VlServicos.Location = New Point(376, 33)
        ed_VlServicos.Name = "ed_VlServicos"
        ed_VlServicos.Size = New Size(110, 21)
        ed_VlServicos.TabIndex = 109
        ed_VlServicos.Text = "0,00"
        ed_VlServicos.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label31
        ' 
        Label31.AutoSize = True
        Label31.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label31.Location = New Point(308, 17)
        Label31.Name = "Label31"
        Label31.Size = New Size(65, 13)
        Label31.TabIndex = 108
        Label31.Text = "Vl. Produtos"
        ' 
        ' ed_VlProdutos
        ' 
        ed_VlProdutos.BackColor = SystemColors.Window
        ed_VlProdutos.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_VlProdutos.Location = New Point(263, 33)
        ed_VlProdutos.Name = "ed_VlProdutos"
        ed_VlProdutos.Size = New Size(110, 21)
        ed_VlProdutos.TabIndex = 107
        ed_VlProdutos.Text = "0,00"
        ed_VlProdutos.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label12.Location = New Point(52, 17)
        Label12.Name = "Label12"
        Label12.Size = New Size(95, 13)
        Label12.TabIndex = 104
        Label12.Text = "Vl. Desconto Itens"
        ' 
        ' ed_VlDesconto_Itens
        ' 
        ed_VlDesconto_Itens.BackColor = SystemColors.Window
        ed_VlDesconto_Itens.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_VlDesconto_Itens.Location = New Point(37, 33)
        ed_VlDesconto_Itens.Name = "ed_VlDesconto_Itens"
        ed_VlDesconto_Itens.Size = New Size(110, 21)
        ed_VlDesconto_Itens.TabIndex = 103
        ed_VlDesconto_Itens.Text = "0,00"
        ed_VlDesconto_Itens.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label25
        ' 
        Label25.AutoSize = True
        Label25.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label25.Location = New Point(554, 17)
        Label25.Name = "Label25"
        Label25.Size = New Size(46, 13)
        Label25.TabIndex = 98
        Label25.Text = "Vl. Total"
        ' 
        ' ed_VlTotalNF
        ' 
        ed_VlTotalNF.BackColor = SystemColors.Window
        ed_VlTotalNF.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_VlTotalNF.Location = New Point(490, 33)
        ed_VlTotalNF.Name = "ed_VlTotalNF"
        ed_VlTotalNF.Size = New Size(110, 21)
        ed_VlTotalNF.TabIndex = 97
        ed_VlTotalNF.Text = "0,00"
        ed_VlTotalNF.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label27
        ' 
        Label27.AutoSize = True
        Label27.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label27.Location = New Point(16, 17)
        Label27.Name = "Label27"
        Label27.Size = New Size(17, 13)
        Label27.TabIndex = 86
        Label27.Text = "IT"
        ' 
        ' ed_NrItens
        ' 
        ed_NrItens.BackColor = SystemColors.Window
        ed_NrItens.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ed_NrItens.Location = New Point(4, 33)
        ed_NrItens.Name = "ed_NrItens"
        ed_NrItens.Size = New Size(29, 21)
        ed_NrItens.TabIndex = 83
        ed_NrItens.Text = "0"
        ed_NrItens.TextAlign = HorizontalAlignment.Center
        ' 
        ' txt_OBS
        ' 
        txt_OBS.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_OBS.Location = New Point(151, 4)
        txt_OBS.MaxLength = 1500
        txt_OBS.Multiline = True
        txt_OBS.Name = "txt_OBS"
        txt_OBS.ScrollBars = ScrollBars.Vertical
        txt_OBS.Size = New Size(716, 66)
        txt_OBS.TabIndex = 72
        txt_OBS.Tag = "tag_obs"
        ' 
        ' txt_DtEmissao
        ' 
        txt_DtEmissao.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_DtEmissao.Location = New Point(151, 3)
        txt_DtEmissao.MaxLength = 10
        txt_DtEmissao.Name = "txt_DtEmissao"
        txt_DtEmissao.Size = New Size(85, 21)
        txt_DtEmissao.TabIndex = 25
        txt_DtEmissao.TextAlign = HorizontalAlignment.Center
        ' 
        ' pnl_Principal
        ' 
        pnl_Principal.AutoScroll = True
        pnl_Principal.AutoScrollMargin = New Size(0, 10)
        pnl_Principal.Controls.Add(Panel37)
        pnl_Principal.Controls.Add(Panel32)
        pnl_Principal.Controls.Add(Panel31)
        pnl_Principal.Controls.Add(Panel30)
        pnl_Principal.Controls.Add(Panel29)
        pnl_Principal.Controls.Add(Panel28)
        pnl_Principal.Controls.Add(Panel27)
        pnl_Principal.Controls.Add(Panel26)
        pnl_Principal.Controls.Add(Panel25)
        pnl_Principal.Controls.Add(Panel24)
        pnl_Principal.Controls.Add(pnl_Tabela_Preco)
        pnl_Principal.Controls.Add(Panel34)
        pnl_Principal.Controls.Add(Panel33)
        pnl_Principal.Controls.Add(Panel35)
        pnl_Principal.Controls.Add(Panel23)
        pnl_Principal.Controls.Add(Panel22)
        pnl_Principal.Controls.Add(Panel21)
        pnl_Principal.Controls.Add(Panel18)
        pnl_Principal.Controls.Add(Panel17)
        pnl_Principal.Controls.Add(Panel16)
        pnl_Principal.Controls.Add(Panel15)
        pnl_Principal.Controls.Add(Panel14)
        pnl_Principal.Controls.Add(pnlCotacao)
        pnl_Principal.Controls.Add(pnl_Moeda)
        pnl_Principal.Controls.Add(Panel20)
        pnl_Principal.Controls.Add(Panel19)
        pnl_Principal.Controls.Add(pnl_PrazoEntrega)
        pnl_Principal.Controls.Add(Panel36)
        pnl_Principal.Controls.Add(Panel13)
        pnl_Principal.Controls.Add(Panel12)
        pnl_Principal.Controls.Add(Panel11)
        pnl_Principal.Controls.Add(Panel10)
        pnl_Principal.Controls.Add(Panel9)
        pnl_Principal.Controls.Add(Panel8)
        pnl_Principal.Controls.Add(Panel7)
        pnl_Principal.Controls.Add(Panel6)
        pnl_Principal.Controls.Add(Panel5)
        pnl_Principal.Controls.Add(Panel4)
        pnl_Principal.Controls.Add(Panel3)
        pnl_Principal.Controls.Add(Panel2)
        pnl_Principal.Controls.Add(Panel1)
        pnl_Principal.Controls.Add(lay_Produto)
        pnl_Principal.Controls.Add(stb_Usuarios)
        pnl_Principal.Dock = DockStyle.Fill
        pnl_Principal.Location = New Point(0, 25)
        pnl_Principal.Name = "pnl_Principal"
        pnl_Principal.Size = New Size(1262, 661)
        pnl_Principal.TabIndex = 1
        ' 
        ' Panel37
        ' 
        Panel37.Controls.Add(txt_Observacoes_Transporte)
        Panel37.Controls.Add(Label33)
        Panel37.Dock = DockStyle.Top
        Panel37.Location = New Point(0, 1101)
        Panel37.Name = "Panel37"
        Panel37.Size = New Size(1245, 72)
        Panel37.TabIndex = 310
        Panel37.Tag = "tag_observacoes_transporte"
        ' 
        ' txt_Observacoes_Transporte
        ' 
        txt_Observacoes_Transporte.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Observacoes_Transporte.Location = New Point(151, 4)
        txt_Observacoes_Transporte.MaxLength = 600
        txt_Observacoes_Transporte.Multiline = True
        txt_Observacoes_Transporte.Name = "txt_Observacoes_Transporte"
        txt_Observacoes_Transporte.ScrollBars = ScrollBars.Vertical
        txt_Observacoes_Transporte.Size = New Size(716, 66)
        txt_Observacoes_Transporte.TabIndex = 32
        txt_Observacoes_Transporte.Tag = "tag_observacoes_transporte"
        ' 
        ' Label33
        ' 
        Label33.AutoSize = True
        Label33.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label33.Location = New Point(9, 4)
        Label33.Name = "Label33"
        Label33.Size = New Size(126, 13)
        Label33.TabIndex = 249
        Label33.Tag = "tag_observacoes_transporte"
        Label33.Text = "Observações Transporte"
        ' 
        ' Panel32
        ' 
        Panel32.Controls.Add(txt_Observacoes_Internas)
        Panel32.Controls.Add(Label28)
        Panel32.Dock = DockStyle.Top
        Panel32.Location = New Point(0, 1030)
        Panel32.Name = "Panel32"
        Panel32.Size = New Size(1245, 71)
        Panel32.TabIndex = 37
        Panel32.Tag = "tag_observacoes_internas"
        ' 
        ' txt_Observacoes_Internas
        ' 
        txt_Observacoes_Internas.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Observacoes_Internas.Location = New Point(151, 3)
        txt_Observacoes_Internas.MaxLength = 600
        txt_Observacoes_Internas.Multiline = True
        txt_Observacoes_Internas.Name = "txt_Observacoes_Internas"
        txt_Observacoes_Internas.ScrollBars = ScrollBars.Vertical
        txt_Observacoes_Internas.Size = New Size(716, 66)
        txt_Observacoes_Internas.TabIndex = 74
        txt_Observacoes_Internas.Tag = "tag_observacoes_internas"
        ' 
        ' Label28
        ' 
        Label28.AutoSize = True
        Label28.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label28.Location = New Point(20, 3)
        Label28.Name = "Label28"
        Label28.Size = New Size(114, 13)
        Label28.TabIndex = 239
        Label28.Tag = "tag_observacoes_internas"
        Label28.Text = "Observações Internas"
        ' 
        ' Panel31
        ' 
        Panel31.Controls.Add(txt_OBS)
        Panel31.Controls.Add(Label2)
        Panel31.Dock = DockStyle.Top
        Panel31.Location = New Point(0, 958)
        Panel31.Name = "Panel31"
        Panel31.Size = New Size(1245, 72)
        Panel31.TabIndex = 36
        Panel31.Tag = "tag_obs"
        ' 
        ' Panel30
        ' 
        Panel30.Controls.Add(txt_PrDesconto)
        Panel30.Controls.Add(Label20)
        Panel30.Dock = DockStyle.Top
        Panel30.Location = New Point(0, 934)
        Panel30.Name = "Panel30"
        Panel30.Size = New Size(1245, 24)
        Panel30.TabIndex = 35
        Panel30.Tag = "tag_prdesconto"
        ' 
        ' txt_PrDesconto
        ' 
        txt_PrDesconto.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_PrDesconto.Location = New Point(151, 3)
        txt_PrDesconto.Name = "txt_PrDesconto"
        txt_PrDesconto.Size = New Size(86, 21)
        txt_PrDesconto.TabIndex = 70
        txt_PrDesconto.Tag = "tag_prdesconto"
        txt_PrDesconto.Text = "0,00"
        txt_PrDesconto.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label20.Location = New Point(68, 7)
        Label20.Name = "Label20"
        Label20.Size = New Size(66, 13)
        Label20.TabIndex = 276
        Label20.Tag = "tag_prdesconto"
        Label20.Text = "% Desconto"
        ' 
        ' Panel29
        ' 
        Panel29.Controls.Add(txt_VlDesconto)
        Panel29.Controls.Add(Label13)
        Panel29.Dock = DockStyle.Top
        Panel29.Location = New Point(0, 910)
        Panel29.Name = "Panel29"
        Panel29.Size = New Size(1245, 24)
        Panel29.TabIndex = 34
        Panel29.Tag = "tag_VlDesconto"
        ' 
        ' txt_VlDesconto
        ' 
        txt_VlDesconto.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_VlDesconto.Location = New Point(151, 3)
        txt_VlDesconto.Name = "txt_VlDesconto"
        txt_VlDesconto.Size = New Size(86, 21)
        txt_VlDesconto.TabIndex = 69
        txt_VlDesconto.Tag = "tag_VlDesconto"
        txt_VlDesconto.Text = "0,00"
        txt_VlDesconto.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label13.Location = New Point(55, 7)
        Label13.Name = "Label13"
        Label13.Size = New Size(79, 13)
        Label13.TabIndex = 275
        Label13.Tag = "tag_VlDesconto"
        Label13.Text = "Valor Desconto"
        ' 
        ' Panel28
        ' 
        Panel28.Controls.Add(cmb_Enviar)
        Panel28.Controls.Add(Label26)
        Panel28.Dock = DockStyle.Top
        Panel28.Location = New Point(0, 886)
        Panel28.Name = "Panel28"
        Panel28.Size = New Size(1245, 24)
        Panel28.TabIndex = 33
        Panel28.Tag = "tag_Enviar"
        ' 
        ' cmb_Enviar
        ' 
        cmb_Enviar.DropDownStyle = ComboBoxStyle.DropDownList
        cmb_Enviar.FormattingEnabled = True
        cmb_Enviar.Items.AddRange(New Object() {"Não", "Sim"})
        cmb_Enviar.Location = New Point(151, 3)
        cmb_Enviar.Name = "cmb_Enviar"
        cmb_Enviar.Size = New Size(60, 21)
        cmb_Enviar.TabIndex = 67
        cmb_Enviar.Tag = "tag_Enviar"
        ' 
        ' Label26
        ' 
        Label26.AutoSize = True
        Label26.Location = New Point(41, 7)
        Label26.Name = "Label26"
        Label26.Size = New Size(93, 13)
        Label26.TabIndex = 206
        Label26.Tag = "tag_Enviar"
        Label26.Text = "Enviar Orçamento"
        ' 
        ' Panel27
        ' 
        Panel27.Controls.Add(txt_NrRenavam)
        Panel27.Controls.Add(Label9)
        Panel27.Dock = DockStyle.Top
        Panel27.Location = New Point(0, 862)
        Panel27.Name = "Panel27"
        Panel27.Size = New Size(1245, 24)
        Panel27.TabIndex = 32
        Panel27.Tag = "tag_nrrenavam"
        ' 
        ' txt_NrRenavam
        ' 
        txt_NrRenavam.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NrRenavam.Location = New Point(151, 3)
        txt_NrRenavam.MaxLength = 50
        txt_NrRenavam.Name = "txt_NrRenavam"
        txt_NrRenavam.Size = New Size(125, 21)
        txt_NrRenavam.TabIndex = 66
        txt_NrRenavam.Tag = "tag_nrrenavam"
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label9.Location = New Point(82, 7)
        Label9.Name = "Label9"
        Label9.Size = New Size(52, 13)
        Label9.TabIndex = 214
        Label9.Tag = "tag_nrrenavam"
        Label9.Text = "Renavam"
        ' 
        ' Panel26
        ' 
        Panel26.Controls.Add(txt_Ano_Modelo)
        Panel26.Controls.Add(Label8)
        Panel26.Dock = DockStyle.Top
        Panel26.Location = New Point(0, 838)
        Panel26.Name = "Panel26"
        Panel26.Size = New Size(1245, 24)
        Panel26.TabIndex = 31
        Panel26.Tag = "tag_ano_modelo"
        ' 
        ' txt_Ano_Modelo
        ' 
        txt_Ano_Modelo.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Ano_Modelo.Location = New Point(151, 3)
        txt_Ano_Modelo.MaxLength = 4
        txt_Ano_Modelo.Name = "txt_Ano_Modelo"
        txt_Ano_Modelo.Size = New Size(83, 21)
        txt_Ano_Modelo.TabIndex = 65
        txt_Ano_Modelo.Tag = "tag_ano_modelo"
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label8.Location = New Point(71, 7)
        Label8.Name = "Label8"
        Label8.Size = New Size(63, 13)
        Label8.TabIndex = 210
        Label8.Tag = "tag_ano_modelo"
        Label8.Text = "Ano Modelo"
        ' 
        ' Panel25
        ' 
        Panel25.Controls.Add(txt_Ano_Fabricacao)
        Panel25.Controls.Add(Label4)
        Panel25.Dock = DockStyle.Top
        Panel25.Location = New Point(0, 814)
        Panel25.Name = "Panel25"
        Panel25.Size = New Size(1245, 24)
        Panel25.TabIndex = 30
        Panel25.Tag = "tag_ano_Fabricacao"
        ' 
        ' txt_Ano_Fabricacao
        ' 
        txt_Ano_Fabricacao.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Ano_Fabricacao.Location = New Point(151, 3)
        txt_Ano_Fabricacao.MaxLength = 4
        txt_Ano_Fabricacao.Name = "txt_Ano_Fabricacao"
        txt_Ano_Fabricacao.Size = New Size(83, 21)
        txt_Ano_Fabricacao.TabIndex = 64
        txt_Ano_Fabricacao.Tag = "tag_ano_Fabricacao"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label4.Location = New Point(53, 7)
        Label4.Name = "Label4"
        Label4.Size = New Size(81, 13)
        Label4.TabIndex = 208
        Label4.Tag = "tag_ano_Fabricacao"
        Label4.Text = "Ano Fabricação"
        ' 
        ' Panel24
        ' 
        Panel24.Controls.Add(txt_NrSerie)
        Panel24.Controls.Add(Label22)
        Panel24.Dock = DockStyle.Top
        Panel24.Location = New Point(0, 790)
        Panel24.Name = "Panel24"
        Panel24.Size = New Size(1245, 24)
        Panel24.TabIndex = 29
        Panel24.Tag = "tag_nrserie"
        ' 
        ' txt_NrSerie
        ' 
        txt_NrSerie.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NrSerie.Location = New Point(151, 3)
        txt_NrSerie.MaxLength = 50
        txt_NrSerie.Name = "txt_NrSerie"
        txt_NrSerie.Size = New Size(125, 21)
        txt_NrSerie.TabIndex = 63
        txt_NrSerie.Tag = "tag_nrserie"
        ' 
        ' Label22
        ' 
        Label22.AutoSize = True
        Label22.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label22.Location = New Point(63, 7)
        Label22.Name = "Label22"
        Label22.Size = New Size(71, 13)
        Label22.TabIndex = 198
        Label22.Tag = "tag_nrserie"
        Label22.Text = "Numero Serie"
        ' 
        ' pnl_Tabela_Preco
        ' 
        pnl_Tabela_Preco.Controls.Add(lkb_Tabela_Preco)
        pnl_Tabela_Preco.Controls.Add(txt_Tabela_Preco)
        pnl_Tabela_Preco.Controls.Add(btn_Tabela_Preco)
        pnl_Tabela_Preco.Controls.Add(lbl_Tabela_Preco)
        pnl_Tabela_Preco.Dock = DockStyle.Top
        pnl_Tabela_Preco.Location = New Point(0, 766)
        pnl_Tabela_Preco.Name = "pnl_Tabela_Preco"
        pnl_Tabela_Preco.Size = New Size(1245, 24)
        pnl_Tabela_Preco.TabIndex = 28
        pnl_Tabela_Preco.Tag = "tag_Tabela_Preco"
        ' 
        ' lkb_Tabela_Preco
        ' 
        lkb_Tabela_Preco.AutoSize = True
        lkb_Tabela_Preco.Font = New Font("Tahoma", 8.25F)
        lkb_Tabela_Preco.LinkColor = Color.Black
        lkb_Tabela_Preco.Location = New Point(64, 7)
        lkb_Tabela_Preco.Name = "lkb_Tabela_Preco"
        lkb_Tabela_Preco.Size = New Size(69, 13)
        lkb_Tabela_Preco.TabIndex = 288
        lkb_Tabela_Preco.TabStop = True
        lkb_Tabela_Preco.Tag = "tag_Tabela_Preco"
        lkb_Tabela_Preco.Text = "Tabela Preço"
        ' 
        ' txt_Tabela_Preco
        ' 
        txt_Tabela_Preco.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Tabela_Preco.Location = New Point(151, 3)
        txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        txt_Tabela_Preco.Size = New Size(60, 21)
        txt_Tabela_Preco.TabIndex = 60
        txt_Tabela_Preco.Tag = "tag_Tabela_Preco"
        txt_Tabela_Preco.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Tabela_Preco
        ' 
        btn_Tabela_Preco.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Tabela_Preco.Location = New Point(211, 2)
        btn_Tabela_Preco.Name = "btn_Tabela_Preco"
        btn_Tabela_Preco.Size = New Size(25, 23)
        btn_Tabela_Preco.TabIndex = 61
        btn_Tabela_Preco.TabStop = False
        btn_Tabela_Preco.Tag = "tag_Tabela_Preco"
        btn_Tabela_Preco.Text = "..."
        btn_Tabela_Preco.TextAlign = ContentAlignment.BottomCenter
        btn_Tabela_Preco.UseVisualStyleBackColor = True
        ' 
        ' lbl_Tabela_Preco
        ' 
        lbl_Tabela_Preco.AutoSize = True
        lbl_Tabela_Preco.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Tabela_Preco.Location = New Point(238, 7)
        lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        lbl_Tabela_Preco.Size = New Size(88, 13)
        lbl_Tabela_Preco.TabIndex = 247
        lbl_Tabela_Preco.Text = "TABELA PRECO"
        ' 
        ' Panel34
        ' 
        Panel34.Controls.Add(lkb_Terceiro)
        Panel34.Controls.Add(txt_Terceiro)
        Panel34.Controls.Add(btn_Terceiro)
        Panel34.Controls.Add(lbl_Terceiro)
        Panel34.Dock = DockStyle.Top
        Panel34.Location = New Point(0, 742)
        Panel34.Name = "Panel34"
        Panel34.Size = New Size(1245, 24)
        Panel34.TabIndex = 27
        Panel34.Tag = "tag_Terceiro"
        ' 
        ' lkb_Terceiro
        ' 
        lkb_Terceiro.AutoSize = True
        lkb_Terceiro.Font = New Font("Tahoma", 8.25F)
        lkb_Terceiro.LinkColor = Color.Black
        lkb_Terceiro.Location = New Point(87, 7)
        lkb_Terceiro.Name = "lkb_Terceiro"
        lkb_Terceiro.Size = New Size(46, 13)
        lkb_Terceiro.TabIndex = 287
        lkb_Terceiro.TabStop = True
        lkb_Terceiro.Tag = "tag_Terceiro"
        lkb_Terceiro.Text = "Terceiro"
        ' 
        ' txt_Terceiro
        ' 
        txt_Terceiro.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Terceiro.Location = New Point(151, 3)
        txt_Terceiro.Name = "txt_Terceiro"
        txt_Terceiro.Size = New Size(60, 21)
        txt_Terceiro.TabIndex = 56
        txt_Terceiro.Tag = "tag_Terceiro"
        txt_Terceiro.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Terceiro
        ' 
        btn_Terceiro.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Terceiro.Location = New Point(211, 2)
        btn_Terceiro.Name = "btn_Terceiro"
        btn_Terceiro.Size = New Size(25, 23)
        btn_Terceiro.TabIndex = 58
        btn_Terceiro.Tag = "tag_Terceiro"
        btn_Terceiro.Text = "..."
        btn_Terceiro.TextAlign = ContentAlignment.BottomCenter
        btn_Terceiro.UseVisualStyleBackColor = True
        ' 
        ' lbl_Terceiro
        ' 
        lbl_Terceiro.AutoSize = True
        lbl_Terceiro.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Terceiro.Location = New Point(237, 7)
        lbl_Terceiro.Name = "lbl_Terceiro"
        lbl_Terceiro.Size = New Size(62, 13)
        lbl_Terceiro.TabIndex = 22
        lbl_Terceiro.Text = "TERCEIRO"
        ' 
        ' Panel33
        ' 
        Panel33.Controls.Add(lkb_Obra)
        Panel33.Controls.Add(lbl_Obra)
        Panel33.Controls.Add(txt_Obra)
        Panel33.Controls.Add(btn_Obra)
        Panel33.Dock = DockStyle.Top
        Panel33.Location = New Point(0, 718)
        Panel33.Name = "Panel33"
        Panel33.Size = New Size(1245, 24)
        Panel33.TabIndex = 26
        Panel33.Tag = "tag_Obra"
        ' 
        ' lkb_Obra
        ' 
        lkb_Obra.AutoSize = True
        lkb_Obra.Font = New Font("Tahoma", 8.25F)
        lkb_Obra.LinkColor = Color.Black
        lkb_Obra.Location = New Point(102, 7)
        lkb_Obra.Name = "lkb_Obra"
        lkb_Obra.Size = New Size(31, 13)
        lkb_Obra.TabIndex = 286
        lkb_Obra.TabStop = True
        lkb_Obra.Tag = "tag_Obra"
        lkb_Obra.Text = "Obra"
        ' 
        ' lbl_Obra
        ' 
        lbl_Obra.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Obra.Location = New Point(237, 7)
        lbl_Obra.Name = "lbl_Obra"
        lbl_Obra.Size = New Size(200, 13)
        lbl_Obra.TabIndex = 275
        lbl_Obra.Text = "OBRA"
        ' 
        ' txt_Obra
        ' 
        txt_Obra.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Obra.Location = New Point(151, 3)
        txt_Obra.Name = "txt_Obra"
        txt_Obra.Size = New Size(60, 21)
        txt_Obra.TabIndex = 52
        txt_Obra.Tag = "tag_Obra"
        txt_Obra.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Obra
        ' 
        btn_Obra.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Obra.Location = New Point(211, 2)
        btn_Obra.Name = "btn_Obra"
        btn_Obra.Size = New Size(25, 23)
        btn_Obra.TabIndex = 54
        btn_Obra.TabStop = False
        btn_Obra.Tag = "tag_Obra"
        btn_Obra.Text = "..."
        btn_Obra.TextAlign = ContentAlignment.BottomCenter
        btn_Obra.UseVisualStyleBackColor = True
        ' 
        ' Panel35
        ' 
        Panel35.Controls.Add(txt_DtGarantia)
        Panel35.Controls.Add(Label23)
        Panel35.Dock = DockStyle.Top
        Panel35.Location = New Point(0, 694)
        Panel35.Name = "Panel35"
        Panel35.Size = New Size(1245, 24)
        Panel35.TabIndex = 25
        Panel35.Tag = "tag_hrentrega"
        ' 
        ' txt_DtGarantia
        ' 
        txt_DtGarantia.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_DtGarantia.Location = New Point(151, 3)
        txt_DtGarantia.MaxLength = 10
        txt_DtGarantia.Name = "txt_DtGarantia"
        txt_DtGarantia.Size = New Size(85, 21)
        txt_DtGarantia.TabIndex = 50
        txt_DtGarantia.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label23.Location = New Point(59, 7)
        Label23.Name = "Label23"
        Label23.Size = New Size(74, 13)
        Label23.TabIndex = 202
        Label23.Text = "Data Garantia"
        ' 
        ' Panel23
        ' 
        Panel23.Controls.Add(txt_Modelo)
        Panel23.Controls.Add(btn_Modelo)
        Panel23.Controls.Add(lbl_Modelo)
        Panel23.Controls.Add(lkb_Modelo)
        Panel23.Dock = DockStyle.Top
        Panel23.Location = New Point(0, 670)
        Panel23.Name = "Panel23"
        Panel23.Size = New Size(1245, 24)
        Panel23.TabIndex = 24
        Panel23.Tag = "tag_modelo"
        ' 
        ' txt_Modelo
        ' 
        txt_Modelo.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Modelo.Location = New Point(151, 3)
        txt_Modelo.MaxLength = 9
        txt_Modelo.Name = "txt_Modelo"
        txt_Modelo.Size = New Size(60, 21)
        txt_Modelo.TabIndex = 47
        txt_Modelo.Tag = "tag_modelo"
        txt_Modelo.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Modelo
        ' 
        btn_Modelo.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Modelo.Location = New Point(211, 2)
        btn_Modelo.Name = "btn_Modelo"
        btn_Modelo.Size = New Size(25, 23)
        btn_Modelo.TabIndex = 49
        btn_Modelo.TabStop = False
        btn_Modelo.Tag = "tag_modelo"
        btn_Modelo.Text = "..."
        btn_Modelo.TextAlign = ContentAlignment.BottomCenter
        btn_Modelo.UseVisualStyleBackColor = True
        ' 
        ' lbl_Modelo
        ' 
        lbl_Modelo.AutoSize = True
        lbl_Modelo.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Modelo.Location = New Point(239, 7)
        lbl_Modelo.Name = "lbl_Modelo"
        lbl_Modelo.Size = New Size(53, 13)
        lbl_Modelo.TabIndex = 41
        lbl_Modelo.Text = "MODELO"
        ' 
        ' lkb_Modelo
        ' 
        lkb_Modelo.AutoSize = True
        lkb_Modelo.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lkb_Modelo.LinkColor = Color.Black
        lkb_Modelo.Location = New Point(93, 7)
        lkb_Modelo.Name = "lkb_Modelo"
        lkb_Modelo.Size = New Size(41, 13)
        lkb_Modelo.TabIndex = 264
        lkb_Modelo.TabStop = True
        lkb_Modelo.Tag = "tag_modelo"
        lkb_Modelo.Text = "Modelo"
        ' 
        ' Panel22
        ' 
        Panel22.Controls.Add(txt_Marca)
        Panel22.Controls.Add(btn_Marca)
        Panel22.Controls.Add(lbl_Marca)
        Panel22.Controls.Add(lkb_Marca)
        Panel22.Dock = DockStyle.Top
        Panel22.Location = New Point(0, 646)
        Panel22.Name = "Panel22"
        Panel22.Size = New Size(1245, 24)
        Panel22.TabIndex = 23
        Panel22.Tag = "tag_marca"
        ' 
        ' txt_Marca
        ' 
        txt_Marca.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Marca.Location = New Point(151, 3)
        txt_Marca.MaxLength = 9
        txt_Marca.Name = "txt_Marca"
        txt_Marca.Size = New Size(60, 21)
        txt_Marca.TabIndex = 43
        txt_Marca.Tag = "tag_marca"
        txt_Marca.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Marca
        ' 
        btn_Marca.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Marca.Location = New Point(211, 2)
        btn_Marca.Name = "btn_Marca"
        btn_Marca.Size = New Size(25, 23)
        btn_Marca.TabIndex = 45
        btn_Marca.TabStop = False
        btn_Marca.Tag = "tag_marca"
        btn_Marca.Text = "..."
        btn_Marca.TextAlign = ContentAlignment.BottomCenter
        btn_Marca.UseVisualStyleBackColor = True
        ' 
        ' lbl_Marca
        ' 
        lbl_Marca.AutoSize = True
        lbl_Marca.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Marca.Location = New Point(239, 7)
        lbl_Marca.Name = "lbl_Marca"
        lbl_Marca.Size = New Size(48, 13)
        lbl_Marca.TabIndex = 38
        lbl_Marca.Text = "MARCA"
        ' 
        ' lkb_Marca
        ' 
        lkb_Marca.AutoSize = True
        lkb_Marca.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lkb_Marca.LinkColor = Color.Black
        lkb_Marca.Location = New Point(98, 7)
        lkb_Marca.Name = "lkb_Marca"
        lkb_Marca.Size = New Size(36, 13)
        lkb_Marca.TabIndex = 265
        lkb_Marca.TabStop = True
        lkb_Marca.Tag = "tag_marca"
        lkb_Marca.Text = "Marca"
        ' 
        ' Panel21
        ' 
        Panel21.Controls.Add(lkb_Equipamento)
        Panel21.Controls.Add(txt_Equipamento)
        Panel21.Controls.Add(btn_Equipamento)
        Panel21.Controls.Add(lbl_Equipamento)
        Panel21.Dock = DockStyle.Top
        Panel21.Location = New Point(0, 622)
        Panel21.Name = "Panel21"
        Panel21.Size = New Size(1245, 24)
        Panel21.TabIndex = 22
        Panel21.Tag = "tag_equipamento"
        ' 
        ' lkb_Equipamento
        ' 
        lkb_Equipamento.AutoSize = True
        lkb_Equipamento.Font = New Font("Tahoma", 8.25F)
        lkb_Equipamento.LinkColor = Color.Black
        lkb_Equipamento.Location = New Point(65, 6)
        lkb_Equipamento.Name = "lkb_Equipamento"
        lkb_Equipamento.Size = New Size(69, 13)
        lkb_Equipamento.TabIndex = 290
        lkb_Equipamento.TabStop = True
        lkb_Equipamento.Tag = "tag_equipamento"
        lkb_Equipamento.Text = "Equipamento"
        ' 
        ' txt_Equipamento
        ' 
        txt_Equipamento.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Equipamento.Location = New Point(151, 3)
        txt_Equipamento.MaxLength = 9
        txt_Equipamento.Name = "txt_Equipamento"
        txt_Equipamento.Size = New Size(60, 21)
        txt_Equipamento.TabIndex = 39
        txt_Equipamento.Tag = "tag_equipamento"
        txt_Equipamento.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Equipamento
        ' 
        btn_Equipamento.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Equipamento.Location = New Point(211, 2)
        btn_Equipamento.Name = "btn_Equipamento"
        btn_Equipamento.Size = New Size(25, 23)
        btn_Equipamento.TabIndex = 40
        btn_Equipamento.TabStop = False
        btn_Equipamento.Tag = "tag_equipamento"
        btn_Equipamento.Text = "..."
        btn_Equipamento.TextAlign = ContentAlignment.BottomCenter
        btn_Equipamento.UseVisualStyleBackColor = True
        ' 
        ' lbl_Equipamento
        ' 
        lbl_Equipamento.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbl_Equipamento.Location = New Point(237, 3)
        lbl_Equipamento.Name = "lbl_Equipamento"
        lbl_Equipamento.Size = New Size(627, 21)
        lbl_Equipamento.TabIndex = 41
        lbl_Equipamento.Tag = "tag_equipamento"
        ' 
        ' Panel18
        ' 
        Panel18.Controls.Add(txt_Quilometragem)
        Panel18.Controls.Add(Label30)
        Panel18.Dock = DockStyle.Top
        Panel18.Location = New Point(0, 598)
        Panel18.Name = "Panel18"
        Panel18.Size = New Size(1245, 24)
        Panel18.TabIndex = 19
        Panel18.Tag = "tag_Quilometragem"
        ' 
        ' txt_Quilometragem
        ' 
        txt_Quilometragem.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Quilometragem.Location = New Point(151, 3)
        txt_Quilometragem.Name = "txt_Quilometragem"
        txt_Quilometragem.Size = New Size(86, 21)
        txt_Quilometragem.TabIndex = 33
        txt_Quilometragem.Tag = "tag_Quilometragem"
        txt_Quilometragem.Text = "0,00"
        txt_Quilometragem.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label30
        ' 
        Label30.AutoSize = True
        Label30.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label30.Location = New Point(37, 7)
        Label30.Name = "Label30"
        Label30.Size = New Size(97, 13)
        Label30.TabIndex = 227
        Label30.Tag = "tag_Quilometragem"
        Label30.Text = "Quilometragem/KM"
        ' 
        ' Panel17
        ' 
        Panel17.Controls.Add(txt_NrPrisma)
        Panel17.Controls.Add(Label7)
        Panel17.Controls.Add(lbl_Nota_Compra_Terceiros)
        Panel17.Dock = DockStyle.Top
        Panel17.Location = New Point(0, 574)
        Panel17.Name = "Panel17"
        Panel17.Size = New Size(1245, 24)
        Panel17.TabIndex = 18
        Panel17.Tag = "tag_NrBloco"
        ' 
        ' txt_NrPrisma
        ' 
        txt_NrPrisma.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NrPrisma.Location = New Point(151, 3)
        txt_NrPrisma.MaxLength = 9
        txt_NrPrisma.Name = "txt_NrPrisma"
        txt_NrPrisma.Size = New Size(60, 21)
        txt_NrPrisma.TabIndex = 31
        txt_NrPrisma.Tag = "tag_NrBloco"
        txt_NrPrisma.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label7.Location = New Point(56, 7)
        Label7.Name = "Label7"
        Label7.Size = New Size(78, 13)
        Label7.TabIndex = 261
        Label7.Tag = "tag_NrPrisma"
        Label7.Text = "Número Prisma"
        ' 
        ' lbl_Nota_Compra_Terceiros
        ' 
        lbl_Nota_Compra_Terceiros.AutoSize = True
        lbl_Nota_Compra_Terceiros.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Nota_Compra_Terceiros.Location = New Point(211, 7)
        lbl_Nota_Compra_Terceiros.Name = "lbl_Nota_Compra_Terceiros"
        lbl_Nota_Compra_Terceiros.Size = New Size(157, 13)
        lbl_Nota_Compra_Terceiros.TabIndex = 272
        lbl_Nota_Compra_Terceiros.Text = "NOTA ENTRADA TERCEIROS"
        ' 
        ' Panel16
        ' 
        Panel16.Controls.Add(txt_NrBloco)
        Panel16.Controls.Add(Label36)
        Panel16.Controls.Add(lbl_Nota_Entrada_Outras)
        Panel16.Dock = DockStyle.Top
        Panel16.Location = New Point(0, 550)
        Panel16.Name = "Panel16"
        Panel16.Size = New Size(1245, 24)
        Panel16.TabIndex = 17
        Panel16.Tag = "tag_NrBloco"
        ' 
        ' txt_NrBloco
        ' 
        txt_NrBloco.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NrBloco.Location = New Point(151, 3)
        txt_NrBloco.MaxLength = 9
        txt_NrBloco.Name = "txt_NrBloco"
        txt_NrBloco.Size = New Size(60, 21)
        txt_NrBloco.TabIndex = 29
        txt_NrBloco.Tag = "tag_NrBloco"
        txt_NrBloco.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label36
        ' 
        Label36.AutoSize = True
        Label36.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label36.Location = New Point(62, 7)
        Label36.Name = "Label36"
        Label36.Size = New Size(72, 13)
        Label36.TabIndex = 255
        Label36.Tag = "tag_NrBloco"
        Label36.Text = "Número Bloco"
        ' 
        ' lbl_Nota_Entrada_Outras
        ' 
        lbl_Nota_Entrada_Outras.AutoSize = True
        lbl_Nota_Entrada_Outras.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Nota_Entrada_Outras.Location = New Point(211, 7)
        lbl_Nota_Entrada_Outras.Name = "lbl_Nota_Entrada_Outras"
        lbl_Nota_Entrada_Outras.Size = New Size(144, 13)
        lbl_Nota_Entrada_Outras.TabIndex = 271
        lbl_Nota_Entrada_Outras.Text = "NOTA ENTRADA EMITIDA"
        ' 
        ' Panel15
        ' 
        Panel15.Controls.Add(txt_DtLancamento)
        Panel15.Controls.Add(Label34)
        Panel15.Controls.Add(lbl_Nota_Devolucao_Outras)
        Panel15.Dock = DockStyle.Top
        Panel15.Location = New Point(0, 526)
        Panel15.Name = "Panel15"
        Panel15.Size = New Size(1245, 24)
        Panel15.TabIndex = 16
        ' 
        ' txt_DtLancamento
        ' 
        txt_DtLancamento.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_DtLancamento.Location = New Point(151, 3)
        txt_DtLancamento.MaxLength = 10
        txt_DtLancamento.Name = "txt_DtLancamento"
        txt_DtLancamento.Size = New Size(85, 21)
        txt_DtLancamento.TabIndex = 27
        txt_DtLancamento.Tag = "tag_DtLancamento"
        txt_DtLancamento.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label34
        ' 
        Label34.AutoSize = True
        Label34.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label34.Location = New Point(27, 7)
        Label34.Name = "Label34"
        Label34.Size = New Size(107, 13)
        Label34.TabIndex = 253
        Label34.Tag = "tag_DtLancamento"
        Label34.Text = "Data Lançamento"
        ' 
        ' lbl_Nota_Devolucao_Outras
        ' 
        lbl_Nota_Devolucao_Outras.AutoSize = True
        lbl_Nota_Devolucao_Outras.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Nota_Devolucao_Outras.Location = New Point(239, 7)
        lbl_Nota_Devolucao_Outras.Name = "lbl_Nota_Devolucao_Outras"
        lbl_Nota_Devolucao_Outras.Size = New Size(106, 13)
        lbl_Nota_Devolucao_Outras.TabIndex = 270
        lbl_Nota_Devolucao_Outras.Text = "NOTA DEVOLUCAO"
        ' 
        ' Panel14
        ' 
        Panel14.Controls.Add(txt_DtEmissao)
        Panel14.Controls.Add(Label15)
        Panel14.Controls.Add(lbl_Orcamento)
        Panel14.Dock = DockStyle.Top
        Panel14.Location = New Point(0, 502)
        Panel14.Name = "Panel14"
        Panel14.Size = New Size(1245, 24)
        Panel14.TabIndex = 15
        ' 
        ' lbl_Orcamento
        ' 
        lbl_Orcamento.AutoSize = True
        lbl_Orcamento.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Orcamento.Location = New Point(239, 7)
        lbl_Orcamento.Name = "lbl_Orcamento"
        lbl_Orcamento.Size = New Size(76, 13)
        lbl_Orcamento.TabIndex = 26
        lbl_Orcamento.Text = "ORCAMENTO"
        ' 
        ' pnlCotacao
        ' 
        pnlCotacao.Controls.Add(txt_VlCotacao)
        pnlCotacao.Controls.Add(Label11)
        pnlCotacao.Dock = DockStyle.Top
        pnlCotacao.Location = New Point(0, 478)
        pnlCotacao.Name = "pnlCotacao"
        pnlCotacao.Size = New Size(1245, 24)
        pnlCotacao.TabIndex = 308
        pnlCotacao.Tag = "tag_vlcotacao"
        ' 
        ' txt_VlCotacao
        ' 
        txt_VlCotacao.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_VlCotacao.Location = New Point(151, 3)
        txt_VlCotacao.Name = "txt_VlCotacao"
        txt_VlCotacao.Size = New Size(86, 21)
        txt_VlCotacao.TabIndex = 48
        txt_VlCotacao.Tag = "tag_vlcotacao"
        txt_VlCotacao.Text = "0,00"
        txt_VlCotacao.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label11.Location = New Point(51, 7)
        Label11.Name = "Label11"
        Label11.Size = New Size(82, 13)
        Label11.TabIndex = 235
        Label11.Tag = "tag_vlcotacao"
        Label11.Text = "Cotação Moeda"
        ' 
        ' pnl_Moeda
        ' 
        pnl_Moeda.Controls.Add(txt_Moeda)
        pnl_Moeda.Controls.Add(btn_Moeda)
        pnl_Moeda.Controls.Add(lbl_Moeda)
        pnl_Moeda.Controls.Add(label_Moeda)
        pnl_Moeda.Dock = DockStyle.Top
        pnl_Moeda.Location = New Point(0, 454)
        pnl_Moeda.Name = "pnl_Moeda"
        pnl_Moeda.Size = New Size(1245, 24)
        pnl_Moeda.TabIndex = 307
        pnl_Moeda.Tag = "tag_Moeda"
        ' 
        ' txt_Moeda
        ' 
        txt_Moeda.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Moeda.Location = New Point(151, 2)
        txt_Moeda.Name = "txt_Moeda"
        txt_Moeda.Size = New Size(60, 21)
        txt_Moeda.TabIndex = 250
        txt_Moeda.Tag = "tag_Moeda"
        txt_Moeda.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Moeda
        ' 
        btn_Moeda.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Moeda.Location = New Point(211, 1)
        btn_Moeda.Name = "btn_Moeda"
        btn_Moeda.Size = New Size(25, 23)
        btn_Moeda.TabIndex = 251
        btn_Moeda.TabStop = False
        btn_Moeda.Tag = "tag_Moeda"
        btn_Moeda.Text = "..."
        btn_Moeda.TextAlign = ContentAlignment.BottomCenter
        btn_Moeda.UseVisualStyleBackColor = True
        ' 
        ' lbl_Moeda
        ' 
        lbl_Moeda.AutoSize = True
        lbl_Moeda.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Moeda.Location = New Point(238, 6)
        lbl_Moeda.Name = "lbl_Moeda"
        lbl_Moeda.Size = New Size(47, 13)
        lbl_Moeda.TabIndex = 252
        lbl_Moeda.Tag = ""
        lbl_Moeda.Text = "MOEDA"
        ' 
        ' label_Moeda
        ' 
        label_Moeda.AutoSize = True
        label_Moeda.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        label_Moeda.Location = New Point(96, 6)
        label_Moeda.Name = "label_Moeda"
        label_Moeda.Size = New Size(39, 13)
        label_Moeda.TabIndex = 249
        label_Moeda.Tag = "tag_Moeda"
        label_Moeda.Text = "Moeda"
        ' 
        ' Panel20
        ' 
        Panel20.Controls.Add(txt_HrEntrega)
        Panel20.Controls.Add(Label38)
        Panel20.Dock = DockStyle.Top
        Panel20.Location = New Point(0, 430)
        Panel20.Name = "Panel20"
        Panel20.Size = New Size(1245, 24)
        Panel20.TabIndex = 21
        Panel20.Tag = "tag_hrentrega"
        ' 
        ' txt_HrEntrega
        ' 
        txt_HrEntrega.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_HrEntrega.Location = New Point(151, 3)
        txt_HrEntrega.MaxLength = 8
        txt_HrEntrega.Name = "txt_HrEntrega"
        txt_HrEntrega.Size = New Size(60, 21)
        txt_HrEntrega.TabIndex = 37
        txt_HrEntrega.Tag = "tag_hrentrega"
        txt_HrEntrega.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label38
        ' 
        Label38.AutoSize = True
        Label38.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label38.Location = New Point(63, 7)
        Label38.Name = "Label38"
        Label38.Size = New Size(71, 13)
        Label38.TabIndex = 204
        Label38.Tag = "tag_hrentrega"
        Label38.Text = "Hora Entrega"
        ' 
        ' Panel19
        ' 
        Panel19.Controls.Add(txt_DtEntrega)
        Panel19.Controls.Add(Label14)
        Panel19.Dock = DockStyle.Top
        Panel19.Location = New Point(0, 406)
        Panel19.Name = "Panel19"
        Panel19.Size = New Size(1245, 24)
        Panel19.TabIndex = 20
        ' 
        ' txt_DtEntrega
        ' 
        txt_DtEntrega.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_DtEntrega.Location = New Point(151, 3)
        txt_DtEntrega.MaxLength = 10
        txt_DtEntrega.Name = "txt_DtEntrega"
        txt_DtEntrega.Size = New Size(85, 21)
        txt_DtEntrega.TabIndex = 35
        txt_DtEntrega.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label14.Location = New Point(53, 7)
        Label14.Name = "Label14"
        Label14.Size = New Size(81, 13)
        Label14.TabIndex = 203
        Label14.Text = "Data Entrega"
        ' 
        ' pnl_PrazoEntrega
        ' 
        pnl_PrazoEntrega.Controls.Add(txt_PrEntrega)
        pnl_PrazoEntrega.Controls.Add(Label17)
        pnl_PrazoEntrega.Controls.Add(btn_PrEntrega)
        pnl_PrazoEntrega.Controls.Add(lbl_PrEntrega)
        pnl_PrazoEntrega.Dock = DockStyle.Top
        pnl_PrazoEntrega.Location = New Point(0, 382)
        pnl_PrazoEntrega.Name = "pnl_PrazoEntrega"
        pnl_PrazoEntrega.Size = New Size(1245, 24)
        pnl_PrazoEntrega.TabIndex = 311
        pnl_PrazoEntrega.Tag = ""
        ' 
        ' txt_PrEntrega
        ' 
        txt_PrEntrega.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_PrEntrega.Location = New Point(151, 3)
        txt_PrEntrega.Name = "txt_PrEntrega"
        txt_PrEntrega.Size = New Size(60, 21)
        txt_PrEntrega.TabIndex = 19
        txt_PrEntrega.Tag = "tag_prentrega"
        txt_PrEntrega.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label17.Location = New Point(45, 7)
        Label17.Name = "Label17"
        Label17.Size = New Size(90, 13)
        Label17.TabIndex = 224
        Label17.Tag = "tag_prentrega"
        Label17.Text = "Prazo de Entrega"
        ' 
        ' btn_PrEntrega
        ' 
        btn_PrEntrega.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_PrEntrega.Location = New Point(211, 2)
        btn_PrEntrega.Name = "btn_PrEntrega"
        btn_PrEntrega.Size = New Size(25, 23)
        btn_PrEntrega.TabIndex = 20
        btn_PrEntrega.TabStop = False
        btn_PrEntrega.Tag = "tag_prentrega"
        btn_PrEntrega.Text = "..."
        btn_PrEntrega.TextAlign = ContentAlignment.BottomCenter
        btn_PrEntrega.UseVisualStyleBackColor = True
        ' 
        ' lbl_PrEntrega
        ' 
        lbl_PrEntrega.AutoSize = True
        lbl_PrEntrega.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_PrEntrega.Location = New Point(237, 7)
        lbl_PrEntrega.Name = "lbl_PrEntrega"
        lbl_PrEntrega.Size = New Size(115, 13)
        lbl_PrEntrega.TabIndex = 225
        lbl_PrEntrega.Text = "PRAZO DE ENTREGA"
        ' 
        ' Panel36
        ' 
        Panel36.Controls.Add(lkb_Indicador_Venda)
        Panel36.Controls.Add(txt_Vendedor_Indicador_Venda)
        Panel36.Controls.Add(btn_Indicador_Venda)
        Panel36.Controls.Add(lbl_Vendedor_Indicador_Venda)
        Panel36.Dock = DockStyle.Top
        Panel36.Location = New Point(0, 358)
        Panel36.Name = "Panel36"
        Panel36.Size = New Size(1245, 24)
        Panel36.TabIndex = 309
        Panel36.Tag = "tag_Vendedor_Indicador_Venda"
        ' 
        ' lkb_Indicador_Venda
        ' 
        lkb_Indicador_Venda.AutoSize = True
        lkb_Indicador_Venda.Font = New Font("Tahoma", 8.25F)
        lkb_Indicador_Venda.LinkColor = Color.Black
        lkb_Indicador_Venda.Location = New Point(48, 7)
        lkb_Indicador_Venda.Name = "lkb_Indicador_Venda"
        lkb_Indicador_Venda.Size = New Size(85, 13)
        lkb_Indicador_Venda.TabIndex = 294
        lkb_Indicador_Venda.TabStop = True
        lkb_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        lkb_Indicador_Venda.Text = "Indicador Venda"
        ' 
        ' txt_Vendedor_Indicador_Venda
        ' 
        txt_Vendedor_Indicador_Venda.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Vendedor_Indicador_Venda.Location = New Point(151, 3)
        txt_Vendedor_Indicador_Venda.Name = "txt_Vendedor_Indicador_Venda"
        txt_Vendedor_Indicador_Venda.Size = New Size(60, 21)
        txt_Vendedor_Indicador_Venda.TabIndex = 9
        txt_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        txt_Vendedor_Indicador_Venda.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Indicador_Venda
        ' 
        btn_Indicador_Venda.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Indicador_Venda.Location = New Point(211, 2)
        btn_Indicador_Venda.Name = "btn_Indicador_Venda"
        btn_Indicador_Venda.Size = New Size(25, 23)
        btn_Indicador_Venda.TabIndex = 10
        btn_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        btn_Indicador_Venda.Text = "..."
        btn_Indicador_Venda.TextAlign = ContentAlignment.BottomCenter
        btn_Indicador_Venda.UseVisualStyleBackColor = True
        ' 
        ' lbl_Vendedor_Indicador_Venda
        ' 
        lbl_Vendedor_Indicador_Venda.AutoSize = True
        lbl_Vendedor_Indicador_Venda.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Vendedor_Indicador_Venda.Location = New Point(237, 7)
        lbl_Vendedor_Indicador_Venda.Name = "lbl_Vendedor_Indicador_Venda"
        lbl_Vendedor_Indicador_Venda.Size = New Size(171, 13)
        lbl_Vendedor_Indicador_Venda.TabIndex = 245
        lbl_Vendedor_Indicador_Venda.Text = "VENDEDOR INDICADOR VENDA"
        ' 
        ' Panel13
        ' 
        Panel13.Controls.Add(lkb_Vendedor)
        Panel13.Controls.Add(txt_Vendedor)
        Panel13.Controls.Add(btn_Vendedor)
        Panel13.Controls.Add(lbl_Vendedor)
        Panel13.Controls.Add(lbkSaldoVendedor)
        Panel13.Dock = DockStyle.Top
        Panel13.Location = New Point(0, 334)
        Panel13.Name = "Panel13"
        Panel13.Size = New Size(1245, 24)
        Panel13.TabIndex = 14
        Panel13.Tag = "tag_Vendedor"
        ' 
        ' lkb_Vendedor
        ' 
        lkb_Vendedor.AutoSize = True
        lkb_Vendedor.Font = New Font("Tahoma", 8.25F)
        lkb_Vendedor.LinkColor = Color.Black
        lkb_Vendedor.Location = New Point(81, 7)
        lkb_Vendedor.Name = "lkb_Vendedor"
        lkb_Vendedor.Size = New Size(53, 13)
        lkb_Vendedor.TabIndex = 285
        lkb_Vendedor.TabStop = True
        lkb_Vendedor.Tag = "tag_Vendedor"
        lkb_Vendedor.Text = "Vendedor"
        ' 
        ' txt_Vendedor
        ' 
        txt_Vendedor.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Vendedor.Location = New Point(151, 3)
        txt_Vendedor.Name = "txt_Vendedor"
        txt_Vendedor.Size = New Size(60, 21)
        txt_Vendedor.TabIndex = 23
        txt_Vendedor.Tag = "tag_Vendedor"
        txt_Vendedor.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Vendedor
        ' 
        btn_Vendedor.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Vendedor.Location = New Point(211, 2)
        btn_Vendedor.Name = "btn_Vendedor"
        btn_Vendedor.Size = New Size(25, 23)
        btn_Vendedor.TabIndex = 24
        btn_Vendedor.Tag = "tag_Vendedor"
        btn_Vendedor.Text = "..."
        btn_Vendedor.TextAlign = ContentAlignment.BottomCenter
        btn_Vendedor.UseVisualStyleBackColor = True
        ' 
        ' lbl_Vendedor
        ' 
        lbl_Vendedor.AutoSize = True
        lbl_Vendedor.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Vendedor.Location = New Point(239, 7)
        lbl_Vendedor.Name = "lbl_Vendedor"
        lbl_Vendedor.Size = New Size(65, 13)
        lbl_Vendedor.TabIndex = 22
        lbl_Vendedor.Text = "VENDEDOR"
        ' 
        ' lbkSaldoVendedor
        ' 
        lbkSaldoVendedor.AutoSize = True
        lbkSaldoVendedor.Font = New Font("Tahoma", 11F, FontStyle.Bold)
        lbkSaldoVendedor.ForeColor = Color.Green
        lbkSaldoVendedor.Location = New Point(131, 5)
        lbkSaldoVendedor.Name = "lbkSaldoVendedor"
        lbkSaldoVendedor.Size = New Size(27, 18)
        lbkSaldoVendedor.TabIndex = 303
        lbkSaldoVendedor.Text = "🔴"
        lbkSaldoVendedor.Visible = False
        ' 
        ' Panel12
        ' 
        Panel12.Controls.Add(btnFormasMultiplasPagamento)
        Panel12.Controls.Add(lkb_Forma_Pagamento)
        Panel12.Controls.Add(txt_FrPagto)
        Panel12.Controls.Add(btn_FrPagto)
        Panel12.Controls.Add(lbl_FrPagto)
        Panel12.Dock = DockStyle.Top
        Panel12.Location = New Point(0, 310)
        Panel12.Name = "Panel12"
        Panel12.Size = New Size(1245, 24)
        Panel12.TabIndex = 13
        ' 
        ' btnFormasMultiplasPagamento
        ' 
        btnFormasMultiplasPagamento.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnFormasMultiplasPagamento.Location = New Point(235, 2)
        btnFormasMultiplasPagamento.Name = "btnFormasMultiplasPagamento"
        btnFormasMultiplasPagamento.Size = New Size(25, 23)
        btnFormasMultiplasPagamento.TabIndex = 288
        btnFormasMultiplasPagamento.TabStop = False
        btnFormasMultiplasPagamento.Text = "..."
        btnFormasMultiplasPagamento.TextAlign = ContentAlignment.BottomCenter
        btnFormasMultiplasPagamento.UseVisualStyleBackColor = True
        ' 
        ' lkb_Forma_Pagamento
        ' 
        lkb_Forma_Pagamento.AutoSize = True
        lkb_Forma_Pagamento.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lkb_Forma_Pagamento.LinkColor = Color.Black
        lkb_Forma_Pagamento.Location = New Point(23, 7)
        lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        lkb_Forma_Pagamento.Size = New Size(111, 13)
        lkb_Forma_Pagamento.TabIndex = 287
        lkb_Forma_Pagamento.TabStop = True
        lkb_Forma_Pagamento.Text = "Forma Pagamento"
        ' 
        ' Panel11
        ' 
        Panel11.Controls.Add(lkb_Carteira)
        Panel11.Controls.Add(txt_Carteira)
        Panel11.Controls.Add(btn_Carteira)
        Panel11.Controls.Add(lbl_Carteira)
        Panel11.Dock = DockStyle.Top
        Panel11.Location = New Point(0, 286)
        Panel11.Name = "Panel11"
        Panel11.Size = New Size(1245, 24)
        Panel11.TabIndex = 12
        ' 
        ' lkb_Carteira
        ' 
        lkb_Carteira.AutoSize = True
        lkb_Carteira.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lkb_Carteira.LinkColor = Color.Black
        lkb_Carteira.Location = New Point(81, 7)
        lkb_Carteira.Name = "lkb_Carteira"
        lkb_Carteira.Size = New Size(53, 13)
        lkb_Carteira.TabIndex = 286
        lkb_Carteira.TabStop = True
        lkb_Carteira.Text = "Carteira"
        ' 
        ' Panel10
        ' 
        Panel10.Controls.Add(txt_HrChegada)
        Panel10.Controls.Add(Label40)
        Panel10.Dock = DockStyle.Top
        Panel10.Location = New Point(0, 262)
        Panel10.Name = "Panel10"
        Panel10.Size = New Size(1245, 24)
        Panel10.TabIndex = 11
        Panel10.Tag = "tag_HrChegada"
        ' 
        ' txt_HrChegada
        ' 
        txt_HrChegada.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_HrChegada.Location = New Point(151, 3)
        txt_HrChegada.Name = "txt_HrChegada"
        txt_HrChegada.Size = New Size(60, 21)
        txt_HrChegada.TabIndex = 18
        txt_HrChegada.Tag = "tag_HrChegada"
        txt_HrChegada.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label40
        ' 
        Label40.AutoSize = True
        Label40.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label40.Location = New Point(58, 7)
        Label40.Name = "Label40"
        Label40.Size = New Size(76, 13)
        Label40.TabIndex = 259
        Label40.Tag = "tag_HrChegada"
        Label40.Text = "Hora Chegada"
        ' 
        ' Panel9
        ' 
        Panel9.Controls.Add(txt_DtChegada)
        Panel9.Controls.Add(Label39)
        Panel9.Dock = DockStyle.Top
        Panel9.Location = New Point(0, 238)
        Panel9.Name = "Panel9"
        Panel9.Size = New Size(1245, 24)
        Panel9.TabIndex = 10
        Panel9.Tag = "tag_DtChegada"
        ' 
        ' txt_DtChegada
        ' 
        txt_DtChegada.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_DtChegada.Location = New Point(151, 3)
        txt_DtChegada.Name = "txt_DtChegada"
        txt_DtChegada.Size = New Size(85, 21)
        txt_DtChegada.TabIndex = 17
        txt_DtChegada.Tag = "tag_DtChegada"
        txt_DtChegada.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label39
        ' 
        Label39.AutoSize = True
        Label39.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label39.Location = New Point(58, 7)
        Label39.Name = "Label39"
        Label39.Size = New Size(76, 13)
        Label39.TabIndex = 257
        Label39.Tag = "tag_DtChegada"
        Label39.Text = "Data Chegada"
        ' 
        ' Panel8
        ' 
        Panel8.Controls.Add(txt_Veiculo)
        Panel8.Controls.Add(lbl_Veiculo)
        Panel8.Controls.Add(btn_Veiculo)
        Panel8.Controls.Add(lkb_Veiculo)
        Panel8.Dock = DockStyle.Top
        Panel8.Location = New Point(0, 214)
        Panel8.Name = "Panel8"
        Panel8.Size = New Size(1245, 24)
        Panel8.TabIndex = 9
        Panel8.Tag = "tag_Veiculo"
        ' 
        ' txt_Veiculo
        ' 
        txt_Veiculo.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Veiculo.Location = New Point(151, 3)
        txt_Veiculo.Name = "txt_Veiculo"
        txt_Veiculo.Size = New Size(60, 21)
        txt_Veiculo.TabIndex = 15
        txt_Veiculo.Tag = "tag_Veiculo"
        txt_Veiculo.TextAlign = HorizontalAlignment.Center
        ' 
        ' lbl_Veiculo
        ' 
        lbl_Veiculo.AutoSize = True
        lbl_Veiculo.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Veiculo.Location = New Point(239, 6)
        lbl_Veiculo.Name = "lbl_Veiculo"
        lbl_Veiculo.Size = New Size(54, 13)
        lbl_Veiculo.TabIndex = 233
        lbl_Veiculo.Text = "VEICULO"
        ' 
        ' btn_Veiculo
        ' 
        btn_Veiculo.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Veiculo.Location = New Point(211, 2)
        btn_Veiculo.Name = "btn_Veiculo"
        btn_Veiculo.Size = New Size(25, 23)
        btn_Veiculo.TabIndex = 16
        btn_Veiculo.TabStop = False
        btn_Veiculo.Tag = "tag_Veiculo"
        btn_Veiculo.Text = "..."
        btn_Veiculo.TextAlign = ContentAlignment.BottomCenter
        btn_Veiculo.UseVisualStyleBackColor = True
        ' 
        ' lkb_Veiculo
        ' 
        lkb_Veiculo.AutoSize = True
        lkb_Veiculo.Font = New Font("Tahoma", 8.25F)
        lkb_Veiculo.LinkColor = Color.Black
        lkb_Veiculo.Location = New Point(94, 7)
        lkb_Veiculo.Name = "lkb_Veiculo"
        lkb_Veiculo.Size = New Size(40, 13)
        lkb_Veiculo.TabIndex = 263
        lkb_Veiculo.TabStop = True
        lkb_Veiculo.Tag = "tag_Veiculo"
        lkb_Veiculo.Text = "Veículo"
        ' 
        ' Panel7
        ' 
        Panel7.Controls.Add(txt_NrTelefone)
        Panel7.Controls.Add(Label6)
        Panel7.Dock = DockStyle.Top
        Panel7.Location = New Point(0, 190)
        Panel7.Name = "Panel7"
        Panel7.Size = New Size(1245, 24)
        Panel7.TabIndex = 8
        Panel7.Tag = "tag_telefone"
        ' 
        ' txt_NrTelefone
        ' 
        txt_NrTelefone.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NrTelefone.Location = New Point(151, 3)
        txt_NrTelefone.MaxLength = 10
        txt_NrTelefone.Name = "txt_NrTelefone"
        txt_NrTelefone.Size = New Size(83, 21)
        txt_NrTelefone.TabIndex = 14
        txt_NrTelefone.Tag = "tag_telefone"
        txt_NrTelefone.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label6.Location = New Point(85, 7)
        Label6.Name = "Label6"
        Label6.Size = New Size(49, 13)
        Label6.TabIndex = 177
        Label6.Tag = "tag_telefone"
        Label6.Text = "Telefone"
        ' 
        ' Panel6
        ' 
        Panel6.Controls.Add(btn_Contato)
        Panel6.Controls.Add(txt_Contato)
        Panel6.Controls.Add(Label3)
        Panel6.Dock = DockStyle.Top
        Panel6.Location = New Point(0, 166)
        Panel6.Name = "Panel6"
        Panel6.Size = New Size(1245, 24)
        Panel6.TabIndex = 7
        Panel6.Tag = "tag_contato"
        ' 
        ' btn_Contato
        ' 
        btn_Contato.AccessibleName = "btn_Contato"
        btn_Contato.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Contato.Location = New Point(355, 2)
        btn_Contato.Name = "btn_Contato"
        btn_Contato.Size = New Size(28, 23)
        btn_Contato.TabIndex = 176
        btn_Contato.Text = "..."
        btn_Contato.UseVisualStyleBackColor = True
        ' 
        ' txt_Contato
        ' 
        txt_Contato.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Contato.Location = New Point(151, 3)
        txt_Contato.Name = "txt_Contato"
        txt_Contato.Size = New Size(204, 21)
        txt_Contato.TabIndex = 13
        txt_Contato.Tag = "tag_contato"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label3.Location = New Point(88, 7)
        Label3.Name = "Label3"
        Label3.Size = New Size(46, 13)
        Label3.TabIndex = 175
        Label3.Tag = "tag_contato"
        Label3.Text = "Contato"
        ' 
        ' Panel5
        ' 
        Panel5.Controls.Add(txt_Cliente_Digitado)
        Panel5.Controls.Add(txt_Cliente)
        Panel5.Controls.Add(btn_Cliente)
        Panel5.Controls.Add(lbl_Cliente)
        Panel5.Controls.Add(lkb_Cliente)
        Panel5.Dock = DockStyle.Top
        Panel5.Location = New Point(0, 142)
        Panel5.Name = "Panel5"
        Panel5.Size = New Size(1245, 24)
        Panel5.TabIndex = 6
        ' 
        ' txt_Cliente_Digitado
        ' 
        txt_Cliente_Digitado.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Cliente_Digitado.Location = New Point(237, 3)
        txt_Cliente_Digitado.Name = "txt_Cliente_Digitado"
        txt_Cliente_Digitado.Size = New Size(337, 21)
        txt_Cliente_Digitado.TabIndex = 12
        txt_Cliente_Digitado.Tag = ""
        ' 
        ' txt_Cliente
        ' 
        txt_Cliente.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Cliente.Location = New Point(151, 3)
        txt_Cliente.MaxLength = 9
        txt_Cliente.Name = "txt_Cliente"
        txt_Cliente.Size = New Size(60, 21)
        txt_Cliente.TabIndex = 10
        txt_Cliente.Tag = ""
        txt_Cliente.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Cliente
        ' 
        btn_Cliente.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Cliente.Location = New Point(211, 2)
        btn_Cliente.Name = "btn_Cliente"
        btn_Cliente.Size = New Size(25, 23)
        btn_Cliente.TabIndex = 11
        btn_Cliente.Tag = ""
        btn_Cliente.Text = "..."
        btn_Cliente.TextAlign = ContentAlignment.BottomCenter
        btn_Cliente.UseVisualStyleBackColor = True
        ' 
        ' lbl_Cliente
        ' 
        lbl_Cliente.AutoSize = True
        lbl_Cliente.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Cliente.Location = New Point(578, 7)
        lbl_Cliente.Name = "lbl_Cliente"
        lbl_Cliente.Size = New Size(51, 13)
        lbl_Cliente.TabIndex = 11
        lbl_Cliente.Text = "CLIENTE"
        lbl_Cliente.Visible = False
        ' 
        ' lkb_Cliente
        ' 
        lkb_Cliente.AutoSize = True
        lkb_Cliente.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lkb_Cliente.LinkColor = Color.Black
        lkb_Cliente.Location = New Point(88, 7)
        lkb_Cliente.Name = "lkb_Cliente"
        lkb_Cliente.Size = New Size(40, 13)
        lkb_Cliente.TabIndex = 262
        lkb_Cliente.TabStop = True
        lkb_Cliente.Text = "Cliente"
        ' 
        ' Panel4
        ' 
        Panel4.Controls.Add(txt_Status_Situacao)
        Panel4.Controls.Add(btn_Status_Situacao)
        Panel4.Controls.Add(lbl_Status_Situacao)
        Panel4.Controls.Add(Label18)
        Panel4.Dock = DockStyle.Top
        Panel4.Location = New Point(0, 118)
        Panel4.Name = "Panel4"
        Panel4.Size = New Size(1245, 24)
        Panel4.TabIndex = 5
        Panel4.Tag = "tag_Situacao"
        ' 
        ' txt_Status_Situacao
        ' 
        txt_Status_Situacao.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Status_Situacao.Location = New Point(151, 3)
        txt_Status_Situacao.MaxLength = 9
        txt_Status_Situacao.Name = "txt_Status_Situacao"
        txt_Status_Situacao.Size = New Size(60, 21)
        txt_Status_Situacao.TabIndex = 8
        txt_Status_Situacao.Tag = "tag_Situacao"
        txt_Status_Situacao.TextAlign = HorizontalAlignment.Center
        ' 
        ' btn_Status_Situacao
        ' 
        btn_Status_Situacao.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Status_Situacao.Location = New Point(211, 2)
        btn_Status_Situacao.Name = "btn_Status_Situacao"
        btn_Status_Situacao.Size = New Size(25, 23)
        btn_Status_Situacao.TabIndex = 9
        btn_Status_Situacao.TabStop = False
        btn_Status_Situacao.Tag = "tag_Situacao"
        btn_Status_Situacao.Text = "..."
        btn_Status_Situacao.TextAlign = ContentAlignment.BottomCenter
        btn_Status_Situacao.UseVisualStyleBackColor = True
        ' 
        ' lbl_Status_Situacao
        ' 
        lbl_Status_Situacao.AutoSize = True
        lbl_Status_Situacao.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Status_Situacao.Location = New Point(239, 7)
        lbl_Status_Situacao.Name = "lbl_Status_Situacao"
        lbl_Status_Situacao.Size = New Size(65, 13)
        lbl_Status_Situacao.TabIndex = 7
        lbl_Status_Situacao.Text = "SITUACAO"
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label18.Location = New Point(86, 7)
        Label18.Name = "Label18"
        Label18.Size = New Size(48, 13)
        Label18.TabIndex = 245
        Label18.Tag = "tag_Situacao"
        Label18.Text = "Situação"
        ' 
        ' Panel3
        ' 
        Panel3.Controls.Add(txt_NrPlaca)
        Panel3.Controls.Add(Label5)
        Panel3.Dock = DockStyle.Top
        Panel3.Location = New Point(0, 94)
        Panel3.Name = "Panel3"
        Panel3.Size = New Size(1245, 24)
        Panel3.TabIndex = 4
        Panel3.Tag = "tag_nrplaca"
        ' 
        ' txt_NrPlaca
        ' 
        txt_NrPlaca.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_NrPlaca.Location = New Point(151, 3)
        txt_NrPlaca.MaxLength = 7
        txt_NrPlaca.Name = "txt_NrPlaca"
        txt_NrPlaca.Size = New Size(83, 21)
        txt_NrPlaca.TabIndex = 7
        txt_NrPlaca.Tag = "tag_nrplaca"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label5.Location = New Point(102, 7)
        Label5.Name = "Label5"
        Label5.Size = New Size(32, 13)
        Label5.TabIndex = 212
        Label5.Tag = "tag_nrplaca"
        Label5.Text = "Placa"
        ' 
        ' Panel2
        ' 
        Panel2.Controls.Add(ed_Status)
        Panel2.Controls.Add(Label24)
        Panel2.Controls.Add(lbl_Status)
        Panel2.Dock = DockStyle.Top
        Panel2.Location = New Point(0, 70)
        Panel2.Name = "Panel2"
        Panel2.Size = New Size(1245, 24)
        Panel2.TabIndex = 3
        ' 
        ' ed_Status
        ' 
        ed_Status.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ed_Status.Location = New Point(151, 3)
        ed_Status.Name = "ed_Status"
        ed_Status.Size = New Size(60, 21)
        ed_Status.TabIndex = 5
        ed_Status.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label24
        ' 
        Label24.AutoSize = True
        Label24.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label24.Location = New Point(90, 7)
        Label24.Name = "Label24"
        Label24.Size = New Size(44, 13)
        Label24.TabIndex = 172
        Label24.Text = "Status"
        ' 
        ' lbl_Status
        ' 
        lbl_Status.AutoSize = True
        lbl_Status.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Status.Location = New Point(211, 7)
        lbl_Status.Name = "lbl_Status"
        lbl_Status.Size = New Size(51, 13)
        lbl_Status.TabIndex = 6
        lbl_Status.Text = "STATUS"
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(txt_Tipo_Atendimento)
        Panel1.Controls.Add(lbl_Tipo_Atendimento)
        Panel1.Controls.Add(btn_Tipo_Atendimento)
        Panel1.Controls.Add(Label16)
        Panel1.Dock = DockStyle.Top
        Panel1.Location = New Point(0, 46)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(1245, 24)
        Panel1.TabIndex = 2
        ' 
        ' txt_Tipo_Atendimento
        ' 
        txt_Tipo_Atendimento.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txt_Tipo_Atendimento.Location = New Point(151, 3)
        txt_Tipo_Atendimento.Name = "txt_Tipo_Atendimento"
        txt_Tipo_Atendimento.Size = New Size(60, 21)
        txt_Tipo_Atendimento.TabIndex = 3
        txt_Tipo_Atendimento.Tag = "tag_Tipo_Atendimento"
        txt_Tipo_Atendimento.TextAlign = HorizontalAlignment.Center
        ' 
        ' lbl_Tipo_Atendimento
        ' 
        lbl_Tipo_Atendimento.AutoSize = True
        lbl_Tipo_Atendimento.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Tipo_Atendimento.Location = New Point(239, 6)
        lbl_Tipo_Atendimento.Name = "lbl_Tipo_Atendimento"
        lbl_Tipo_Atendimento.Size = New Size(116, 13)
        lbl_Tipo_Atendimento.TabIndex = 269
        lbl_Tipo_Atendimento.Text = "TIPO ATENDIMENTO"
        ' 
        ' btn_Tipo_Atendimento
        ' 
        btn_Tipo_Atendimento.Font = New Font("Tahoma", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btn_Tipo_Atendimento.Location = New Point(211, 2)
        btn_Tipo_Atendimento.Name = "btn_Tipo_Atendimento"
        btn_Tipo_Atendimento.Size = New Size(25, 23)
        btn_Tipo_Atendimento.TabIndex = 4
        btn_Tipo_Atendimento.TabStop = False
        btn_Tipo_Atendimento.Tag = "tag_Tipo_Atendimento"
        btn_Tipo_Atendimento.Text = "..."
        btn_Tipo_Atendimento.TextAlign = ContentAlignment.BottomCenter
        btn_Tipo_Atendimento.UseVisualStyleBackColor = True
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label16.Location = New Point(26, 7)
        Label16.Name = "Label16"
        Label16.Size = New Size(108, 13)
        Label16.TabIndex = 268
        Label16.Tag = "tag_Tipo_Atendimento"
        Label16.Text = "Tipo Atendimento"
        ' 
        ' lay_Produto
        ' 
        lay_Produto.Controls.Add(txt_Codigo)
        lay_Produto.Controls.Add(Label1)
        lay_Produto.Controls.Add(lbl_Cod)
        lay_Produto.Dock = DockStyle.Top
        lay_Produto.Location = New Point(0, 22)
        lay_Produto.Name = "lay_Produto"
        lay_Produto.Size = New Size(1245, 24)
        lay_Produto.TabIndex = 1
        ' 
        ' txt_Codigo
        ' 
        txt_Codigo.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        txt_Codigo.Location = New Point(151, 3)
        txt_Codigo.MaxLength = 30
        txt_Codigo.Name = "txt_Codigo"
        txt_Codigo.Size = New Size(60, 21)
        txt_Codigo.TabIndex = 1
        ' 
        ' lbl_Cod
        ' 
        lbl_Cod.AutoSize = True
        lbl_Cod.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Cod.Location = New Point(211, 7)
        lbl_Cod.Name = "lbl_Cod"
        lbl_Cod.Size = New Size(42, 13)
        lbl_Cod.TabIndex = 2
        lbl_Cod.Text = "00000"
        lbl_Cod.Visible = False
        ' 
        ' stb_Usuarios
        ' 
        stb_Usuarios.Dock = DockStyle.Top
        stb_Usuarios.Items.AddRange(New ToolStripItem() {ed_DtCadastro, lbl_DtCadastro, ed_Usuario_Cadastro, lbl_Usuario, ed_DtAtualizacao, lbl_DtAtualizacao, ed_Usuario_Atualizou, lbl_UsuarioAt, ed_DtAutorizacao_Credito, lbl_DtAutorizacao_Credito, ed_Usuario_Autorizou_Credito, lbl_Usuario_Autorizou_Credito})
        stb_Usuarios.Location = New Point(0, 0)
        stb_Usuarios.Name = "stb_Usuarios"
        stb_Usuarios.Size = New Size(1245, 22)
        stb_Usuarios.TabIndex = 0
        stb_Usuarios.Text = "StatusStrip1"
        ' 
        ' ed_DtCadastro
        ' 
        ed_DtCadastro.Name = "ed_DtCadastro"
        ed_DtCadastro.Size = New Size(93, 17)
        ed_DtCadastro.Text = "Cadastrado em: "
        ' 
        ' lbl_DtCadastro
        ' 
        lbl_DtCadastro.BorderSides = ToolStripStatusLabelBorderSides.Right
        lbl_DtCadastro.BorderStyle = Border3DStyle.Adjust
        lbl_DtCadastro.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_DtCadastro.Name = "lbl_DtCadastro"
        lbl_DtCadastro.Size = New Size(130, 17)
        lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        lbl_DtCadastro.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' ed_Usuario_Cadastro
        ' 
        ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        ed_Usuario_Cadastro.Size = New Size(31, 17)
        ed_Usuario_Cadastro.Text = " por "
        ' 
        ' lbl_Usuario
        ' 
        lbl_Usuario.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Usuario.Name = "lbl_Usuario"
        lbl_Usuario.Size = New Size(111, 17)
        lbl_Usuario.Text = "Usuário Cadastrou"
        ' 
        ' ed_DtAtualizacao
        ' 
        ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        ed_DtAtualizacao.Size = New Size(92, 17)
        ed_DtAtualizacao.Text = " Atualizado em: "
        ' 
        ' lbl_DtAtualizacao
        ' 
        lbl_DtAtualizacao.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        lbl_DtAtualizacao.Size = New Size(140, 17)
        lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        ' 
        ' ed_Usuario_Atualizou
        ' 
        ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        ed_Usuario_Atualizou.Size = New Size(31, 17)
        ed_Usuario_Atualizou.Text = " por "
        ' 
        ' lbl_UsuarioAt
        ' 
        lbl_UsuarioAt.Font = New Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        lbl_UsuarioAt.Size = New Size(106, 17)
        lbl_UsuarioAt.Text = "Usuário Atualizou"
        ' 
        ' ed_DtAutorizacao_Credito
        ' 
        ed_DtAutorizacao_Credito.Name = "ed_DtAutorizacao_Credito"
        ed_DtAutorizacao_Credito.Size = New Size(91, 17)
        ed_DtAutorizacao_Credito.Text = "Autorizado em: "
        ' 
        ' lbl_DtAutorizacao_Credito
        ' 
        lbl_DtAutorizacao_Credito.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_DtAutorizacao_Credito.Name = "lbl_DtAutorizacao_Credito"
        lbl_DtAutorizacao_Credito.Size = New Size(138, 17)
        lbl_DtAutorizacao_Credito.Text = "99/99/9999 00:00:0000"
        ' 
        ' ed_Usuario_Autorizou_Credito
        ' 
        ed_Usuario_Autorizou_Credito.Name = "ed_Usuario_Autorizou_Credito"
        ed_Usuario_Autorizou_Credito.Size = New Size(31, 17)
        ed_Usuario_Autorizou_Credito.Text = " por "
        ' 
        ' lbl_Usuario_Autorizou_Credito
        ' 
        lbl_Usuario_Autorizou_Credito.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbl_Usuario_Autorizou_Credito.Name = "lbl_Usuario_Autorizou_Credito"
        lbl_Usuario_Autorizou_Credito.Size = New Size(107, 17)
        lbl_Usuario_Autorizou_Credito.Text = "Usuário Autorizou"
        ' 
        ' frm_Ordem_Servico_Simplificado
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1262, 749)
        Controls.Add(pnl_Principal)
        Controls.Add(gb_Totais)
        Controls.Add(bar_Menu)
        Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        Name = "frm_Ordem_Servico_Simplificado"
        StartPosition = FormStartPosition.CenterScreen
        Tag = "1"
        Text = "Ordem de Serviço - Simplificado"
        bar_Menu.ResumeLayout(False)
        bar_Menu.PerformLayout()
        gb_Totais.ResumeLayout(False)
        gb_Totais.PerformLayout()
        pnl_Principal.ResumeLayout(False)
        pnl_Principal.PerformLayout()
        Panel37.ResumeLayout(False)
        Panel37.PerformLayout()
        Panel32.ResumeLayout(False)
        Panel32.PerformLayout()
        Panel31.ResumeLayout(False)
        Panel31.PerformLayout()
        Panel30.ResumeLayout(False)
        Panel30.PerformLayout()
        Panel29.ResumeLayout(False)
        Panel29.PerformLayout()
        Panel28.ResumeLayout(False)
        Panel28.PerformLayout()
        Panel27.ResumeLayout(False)
        Panel27.PerformLayout()
        Panel26.ResumeLayout(False)
        Panel26.PerformLayout()
        Panel25.ResumeLayout(False)
        Panel25.PerformLayout()
        Panel24.ResumeLayout(False)
        Panel24.PerformLayout()
        pnl_Tabela_Preco.ResumeLayout(False)
        pnl_Tabela_Preco.PerformLayout()
        Panel34.ResumeLayout(False)
        Panel34.PerformLayout()
        Panel33.ResumeLayout(False)
        Panel33.PerformLayout()
        Panel35.ResumeLayout(False)
        Panel35.PerformLayout()
        Panel23.ResumeLayout(False)
        Panel23.PerformLayout()
        Panel22.ResumeLayout(False)
        Panel22.PerformLayout()
        Panel21.ResumeLayout(False)
        Panel21.PerformLayout()
        Panel18.ResumeLayout(False)
        Panel18.PerformLayout()
        Panel17.ResumeLayout(False)
        Panel17.PerformLayout()
        Panel16.ResumeLayout(False)
        Panel16.PerformLayout()
        Panel15.ResumeLayout(False)
        Panel15.PerformLayout()
        Panel14.ResumeLayout(False)
        Panel14.PerformLayout()
        pnlCotacao.ResumeLayout(False)
        pnlCotacao.PerformLayout()
        pnl_Moeda.ResumeLayout(False)
        pnl_Moeda.PerformLayout()
        Panel20.ResumeLayout(False)
        Panel20.PerformLayout()
        Panel19.ResumeLayout(False)
        Panel19.PerformLayout()
        pnl_PrazoEntrega.ResumeLayout(False)
        pnl_PrazoEntrega.PerformLayout()
        Panel36.ResumeLayout(False)
        Panel36.PerformLayout()
        Panel13.ResumeLayout(False)
        Panel13.PerformLayout()
        Panel12.ResumeLayout(False)
        Panel12.PerformLayout()
        Panel11.ResumeLayout(False)
        Panel11.PerformLayout()
        Panel10.ResumeLayout(False)
        Panel10.PerformLayout()
        Panel9.ResumeLayout(False)
        Panel9.PerformLayout()
        Panel8.ResumeLayout(False)
        Panel8.PerformLayout()
        Panel7.ResumeLayout(False)
        Panel7.PerformLayout()
        Panel6.ResumeLayout(False)
        Panel6.PerformLayout()
        Panel5.ResumeLayout(False)
        Panel5.PerformLayout()
        Panel4.ResumeLayout(False)
        Panel4.PerformLayout()
        Panel3.ResumeLayout(False)
        Panel3.PerformLayout()
        Panel2.ResumeLayout(False)
        Panel2.PerformLayout()
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        lay_Produto.ResumeLayout(False)
        lay_Produto.PerformLayout()
        stb_Usuarios.ResumeLayout(False)
        stb_Usuarios.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
End Class
