Partial Class frm_Clientes
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Clientes))
        Me.btn_Gerar_Contas_Clientes.ToolTipText = "Gerar Contas Contabeis"
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Mascara_IE
        '
        Me.btn_Mascara_IE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Mascara_IE.Image = CType(resources.GetObject("btn_Mascara_IE.Image"), System.Drawing.Image)
        Me.btn_Mascara_IE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Mascara_IE.Name = "btn_Mascara_IE"
        Me.btn_Mascara_IE.Size = New System.Drawing.Size(23, 22)
        Me.btn_Mascara_IE.ToolTipText = "Formatar Mascaras IE"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Importar_Doc
        '
        Me.btn_Importar_Doc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Doc.Image = CType(resources.GetObject("btn_Importar_Doc.Image"), System.Drawing.Image)
        Me.btn_Importar_Doc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Doc.Name = "btn_Importar_Doc"
        Me.btn_Importar_Doc.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar_Doc.ToolTipText = "Importar / Scanear Documentos"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Contatos, Me.btn_LimitesCreditoMovimentacao, Me.btn_AnaliseDeCredito, Me.btn_DadosAdicionais, Me.ToolStripMenuItem1, Me.btn_HistoricoResumido, Me.btn_Vendedores_Clientes, Me.btnMultiplasClassificacoes, Me.ToolStripMenuItem2, Me.btn_ClassificarEntidade, Me.btn_CondicoesEspeciaisDeVenda, Me.btn_Dependentes, Me.ToolStripMenuItem3, Me.btn_CarteirasAutorizadas, Me.btn_Equipamentos_Autorizados, Me.btn_Enderecos_Entrega, Me.btn_Eventos, Me.btn_FormasDePagamento, Me.btn_Produtos_Autorizados, Me.btn_Servicos_Autorizados, Me.btn_Pessoas_Autorizadas_Crediario, Me.btn_Detalhamento_Tabelas_Frete_PedidoWeb, Me.btn_Tabela_Preco_Filial, Me.ToolStripMenuItem4, Me.btn_Dados_Padroes_Empresa, Me.btn_Localicacao_Mapa_OnLine, Me.btn_Detalhamento_Comentarios, Me.ToolStripSeparator7, Me.btn_Detalhamento_Receita_Otica, Me.btnInscriçõesDeProdutorUnidadesProdutivas, Me.ToolStripSeparator8, Me.btn_Cota_Capital_Integralizacao, Me.RegistroDeArmamentoToolStripMenuItem, Me.ToolStripMenuItem5, Me.DadosDeAssinanteToolStripMenuItem})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Contatos
        '
        Me.btn_Contatos.Name = "btn_Contatos"
        Me.btn_Contatos.Size = New System.Drawing.Size(451, 22)
        Me.btn_Contatos.Text = "Contatos - Mediante Consentimento"
        '
        'btn_LimitesCreditoMovimentacao
        '
        Me.btn_LimitesCreditoMovimentacao.Name = "btn_LimitesCreditoMovimentacao"
        Me.btn_LimitesCreditoMovimentacao.Size = New System.Drawing.Size(451, 22)
        Me.btn_LimitesCreditoMovimentacao.Text = "Limites Crédito Movimentação"
        Me.btn_LimitesCreditoMovimentacao.Visible = False
        '
        'btn_AnaliseDeCredito
        '
        Me.btn_AnaliseDeCredito.Name = "btn_AnaliseDeCredito"
        Me.btn_AnaliseDeCredito.Size = New System.Drawing.Size(451, 22)
        Me.btn_AnaliseDeCredito.Text = "Análise de Crédito - Mediante Consentimento"
        '
        'btn_DadosAdicionais
        '
        Me.btn_DadosAdicionais.Name = "btn_DadosAdicionais"
        Me.btn_DadosAdicionais.Size = New System.Drawing.Size(451, 22)
        Me.btn_DadosAdicionais.Text = "Dados Adicionais"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(448, 6)
        '
        'btn_HistoricoResumido
        '
        Me.btn_HistoricoResumido.Name = "btn_HistoricoResumido"
        Me.btn_HistoricoResumido.Size = New System.Drawing.Size(451, 22)
        Me.btn_HistoricoResumido.Text = "Histórico Resumido"
        '
        'btn_Vendedores_Clientes
        '
        Me.btn_Vendedores_Clientes.Name = "btn_Vendedores_Clientes"
        Me.btn_Vendedores_Clientes.Size = New System.Drawing.Size(451, 22)
        Me.btn_Vendedores_Clientes.Text = "Vendedores"
        '
        'btnMultiplasClassificacoes
        '
        Me.btnMultiplasClassificacoes.Name = "btnMultiplasClassificacoes"
        Me.btnMultiplasClassificacoes.Size = New System.Drawing.Size(451, 22)
        Me.btnMultiplasClassificacoes.Text = "Múltiplas Classificações"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(448, 6)
        '
        'btn_ClassificarEntidade
        '
        Me.btn_ClassificarEntidade.Name = "btn_ClassificarEntidade"
        Me.btn_ClassificarEntidade.Size = New System.Drawing.Size(451, 22)
        Me.btn_ClassificarEntidade.Text = "Classificar Entidade"
        '
        'btn_CondicoesEspeciaisDeVenda
        '
        Me.btn_CondicoesEspeciaisDeVenda.Name = "btn_CondicoesEspeciaisDeVenda"
        Me.btn_CondicoesEspeciaisDeVenda.Size = New System.Drawing.Size(451, 22)
        Me.btn_CondicoesEspeciaisDeVenda.Text = "Condições Especiais de Venda"
        '
        'btn_Dependentes
        '
        Me.btn_Dependentes.Name = "btn_Dependentes"
        Me.btn_Dependentes.Size = New System.Drawing.Size(451, 22)
        Me.btn_Dependentes.Text = "Dependentes - Mediante Consentimento"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(448, 6)
        '
        'btn_CarteirasAutorizadas
        '
        Me.btn_CarteirasAutorizadas.Name = "btn_CarteirasAutorizadas"
        Me.btn_CarteirasAutorizadas.Size = New System.Drawing.Size(451, 22)
        Me.btn_CarteirasAutorizadas.Text = "Carteiras Autorizadas"
        '
        'btn_Equipamentos_Autorizados
        '
        Me.btn_Equipamentos_Autorizados.Name = "btn_Equipamentos_Autorizados"
        Me.btn_Equipamentos_Autorizados.Size = New System.Drawing.Size(451, 22)
        Me.btn_Equipamentos_Autorizados.Text = "Equipamentos Autorizados"
        '
        'btn_Enderecos_Entrega
        '
        Me.btn_Enderecos_Entrega.Name = "btn_Enderecos_Entrega"
        Me.btn_Enderecos_Entrega.Size = New System.Drawing.Size(451, 22)
        Me.btn_Enderecos_Entrega.Text = "Endereços de Entrega - Mediante Consentimento"
        '
        'btn_Eventos
        '
        Me.btn_Eventos.Name = "btn_Eventos"
        Me.btn_Eventos.Size = New System.Drawing.Size(451, 22)
        Me.btn_Eventos.Text = "Eventos"
        '
        'btn_FormasDePagamento
        '
        Me.btn_FormasDePagamento.Name = "btn_FormasDePagamento"
        Me.btn_FormasDePagamento.Size = New System.Drawing.Size(451, 22)
        Me.btn_FormasDePagamento.Text = "Formas de Pagamento Autorizadas"
        '
        'btn_Produtos_Autorizados
        '
        Me.btn_Produtos_Autorizados.Name = "btn_Produtos_Autorizados"
        Me.btn_Produtos_Autorizados.Size = New System.Drawing.Size(451, 22)
        Me.btn_Produtos_Autorizados.Text = "Produtos Autorizados"
        '
        'btn_Servicos_Autorizados
        '
        Me.btn_Servicos_Autorizados.Name = "btn_Servicos_Autorizados"
        Me.btn_Servicos_Autorizados.Size = New System.Drawing.Size(451, 22)
        Me.btn_Servicos_Autorizados.Text = "Serviços Autorizados"
        '
        'btn_Pessoas_Autorizadas_Crediario
        '
        Me.btn_Pessoas_Autorizadas_Crediario.Name = "btn_Pessoas_Autorizadas_Crediario"
        Me.btn_Pessoas_Autorizadas_Crediario.Size = New System.Drawing.Size(451, 22)
        Me.btn_Pessoas_Autorizadas_Crediario.Text = "Pessoas Autorizadas - Compras - Mediante Consentimento"
        '
        'btn_Detalhamento_Tabelas_Frete_PedidoWeb
        '
        Me.btn_Detalhamento_Tabelas_Frete_PedidoWeb.Name = "btn_Detalhamento_Tabelas_Frete_PedidoWeb"
        Me.btn_Detalhamento_Tabelas_Frete_PedidoWeb.Size = New System.Drawing.Size(451, 22)
        Me.btn_Detalhamento_Tabelas_Frete_PedidoWeb.Text = "Tabelas de Frete - Pedido Web Vinculadas"
        '
        'btn_Tabela_Preco_Filial
        '
        Me.btn_Tabela_Preco_Filial.Name = "btn_Tabela_Preco_Filial"
        Me.btn_Tabela_Preco_Filial.Size = New System.Drawing.Size(451, 22)
        Me.btn_Tabela_Preco_Filial.Text = "Tabela de Preço por Filial"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(448, 6)
        '
        'btn_Dados_Padroes_Empresa
        '
        Me.btn_Dados_Padroes_Empresa.Name = "btn_Dados_Padroes_Empresa"
        Me.btn_Dados_Padroes_Empresa.Size = New System.Drawing.Size(451, 22)
        Me.btn_Dados_Padroes_Empresa.Text = "Dados Padrões - Por Empresa"
        '
        'btn_Localicacao_Mapa_OnLine
        '
        Me.btn_Localicacao_Mapa_OnLine.Name = "btn_Localicacao_Mapa_OnLine"
        Me.btn_Localicacao_Mapa_OnLine.Size = New System.Drawing.Size(451, 22)
        Me.btn_Localicacao_Mapa_OnLine.Text = "Localização - Mapa OnLine"
        '
        'btn_Detalhamento_Comentarios
        '
        Me.btn_Detalhamento_Comentarios.Name = "btn_Detalhamento_Comentarios"
        Me.btn_Detalhamento_Comentarios.Size = New System.Drawing.Size(451, 22)
        Me.btn_Detalhamento_Comentarios.Text = "Comentários"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(448, 6)
        '
        'btn_Detalhamento_Receita_Otica
        '
        Me.btn_Detalhamento_Receita_Otica.Name = "btn_Detalhamento_Receita_Otica"
        Me.btn_Detalhamento_Receita_Otica.Size = New System.Drawing.Size(451, 22)
        Me.btn_Detalhamento_Receita_Otica.Text = "Receita Ótica"
        '
        'btnInscriçõesDeProdutorUnidadesProdutivas
        '
        Me.btnInscriçõesDeProdutorUnidadesProdutivas.Name = "btnInscriçõesDeProdutorUnidadesProdutivas"
        Me.btnInscriçõesDeProdutorUnidadesProdutivas.Size = New System.Drawing.Size(451, 22)
        Me.btnInscriçõesDeProdutorUnidadesProdutivas.Text = "Inscrições de Produtor/Unidades Produtivas - Mediante Consentimento"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(448, 6)
        '
        'btn_Cota_Capital_Integralizacao
        '
        Me.btn_Cota_Capital_Integralizacao.Name = "btn_Cota_Capital_Integralizacao"
        Me.btn_Cota_Capital_Integralizacao.Size = New System.Drawing.Size(451, 22)
        Me.btn_Cota_Capital_Integralizacao.Text = "Cota Capital - Integralização"
        '
        'RegistroDeArmamentoToolStripMenuItem
        '
        Me.RegistroDeArmamentoToolStripMenuItem.Name = "RegistroDeArmamentoToolStripMenuItem"
        Me.RegistroDeArmamentoToolStripMenuItem.Size = New System.Drawing.Size(451, 22)
        Me.RegistroDeArmamentoToolStripMenuItem.Text = "Registro de Armamento"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(448, 6)
        '
        'DadosDeAssinanteToolStripMenuItem
        '
        Me.DadosDeAssinanteToolStripMenuItem.Name = "DadosDeAssinanteToolStripMenuItem"
        Me.DadosDeAssinanteToolStripMenuItem.Size = New System.Drawing.Size(451, 22)
        Me.DadosDeAssinanteToolStripMenuItem.Text = "Dados de Assinante"
        '
        'btn_SRF
        '
        Me.btn_SRF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_SRF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Importar_Cadastro_Receita_Federal, Me.btn_Importar_Cadastro_Sefaz_RS, Me.btnConsultaBigData})
        Me.btn_SRF.Image = CType(resources.GetObject("btn_SRF.Image"), System.Drawing.Image)
        Me.btn_SRF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_SRF.Name = "btn_SRF"
        Me.btn_SRF.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Importar_Cadastro_Receita_Federal
        '
        Me.btn_Importar_Cadastro_Receita_Federal.Name = "btn_Importar_Cadastro_Receita_Federal"
        Me.btn_Importar_Cadastro_Receita_Federal.Size = New System.Drawing.Size(167, 22)
        Me.btn_Importar_Cadastro_Receita_Federal.Text = "Receita Federal"
        '
        'btn_Importar_Cadastro_Sefaz_RS
        '
        Me.btn_Importar_Cadastro_Sefaz_RS.Name = "btn_Importar_Cadastro_Sefaz_RS"
        Me.btn_Importar_Cadastro_Sefaz_RS.Size = New System.Drawing.Size(167, 22)
        Me.btn_Importar_Cadastro_Sefaz_RS.Text = "Receita Estadual"
        '
        'btnConsultaBigData
        '
        Me.btnConsultaBigData.Name = "btnConsultaBigData"
        Me.btnConsultaBigData.Size = New System.Drawing.Size(167, 22)
        Me.btnConsultaBigData.Text = "Receita - Big Data"
        '
        'btn_Agenda
        '
        Me.btn_Agenda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Agenda.Image = CType(resources.GetObject("btn_Agenda.Image"), System.Drawing.Image)
        Me.btn_Agenda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Agenda.Name = "btn_Agenda"
        Me.btn_Agenda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Agenda.Text = "Agenda de Compromissos"
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'btn_Adiantamentos
        '
        Me.btn_Adiantamentos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Adiantamentos.Image = CType(resources.GetObject("btn_Adiantamentos.Image"), System.Drawing.Image)
        Me.btn_Adiantamentos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Adiantamentos.Name = "btn_Adiantamentos"
        Me.btn_Adiantamentos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Adiantamentos.ToolTipText = "Consulta Adiantamentos"
        '
        'btn_Serasa
        '
        Me.btn_Serasa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Serasa.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Serasa_Consulta_Sintese_Empresarial, Me.btn_Serasa_Consulta_Pendencias})
        Me.btn_Serasa.Image = CType(resources.GetObject("btn_Serasa.Image"), System.Drawing.Image)
        Me.btn_Serasa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Serasa.Name = "btn_Serasa"
        Me.btn_Serasa.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Serasa_Consulta_Sintese_Empresarial
        '
        Me.btn_Serasa_Consulta_Sintese_Empresarial.Name = "btn_Serasa_Consulta_Sintese_Empresarial"
        Me.btn_Serasa_Consulta_Sintese_Empresarial.Size = New System.Drawing.Size(330, 22)
        Me.btn_Serasa_Consulta_Sintese_Empresarial.Text = "Dados Cadastrais"
        '
        'btn_Serasa_Consulta_Pendencias
        '
        Me.btn_Serasa_Consulta_Pendencias.Name = "btn_Serasa_Consulta_Pendencias"
        Me.btn_Serasa_Consulta_Pendencias.Size = New System.Drawing.Size(330, 22)
        Me.btn_Serasa_Consulta_Pendencias.Text = "Consulta Pendências - Mediante Consentimento"
        '
        'btnPagamentosAntecipados
        '
        Me.btnPagamentosAntecipados.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPagamentosAntecipados.Image = CType(resources.GetObject("btnPagamentosAntecipados.Image"), System.Drawing.Image)
        Me.btnPagamentosAntecipados.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPagamentosAntecipados.Name = "btnPagamentosAntecipados"
        Me.btnPagamentosAntecipados.Size = New System.Drawing.Size(23, 22)
        Me.btnPagamentosAntecipados.Text = "Pagamentos antecipados"
        Me.btnPagamentosAntecipados.ToolTipText = "Pagamentos antecipados"
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Cabecalho.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1245, 27)
        Me.pnl_Cabecalho.TabIndex = 1
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1241, 22)
        Me.stb_Usuarios.TabIndex = 0
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'panel0Principal
        '
        Me.panel0Principal.AutoScroll = True
        Me.panel0Principal.BackColor = System.Drawing.SystemColors.Control
        Me.panel0Principal.Controls.Add(Me.grb8Retencoes)
        Me.panel0Principal.Controls.Add(Me.grp7ConfiguracoesPadrao)
        Me.panel0Principal.Controls.Add(Me.grb6Conjuge)
        Me.panel0Principal.Controls.Add(Me.grb5PessoaFisica)
        Me.panel0Principal.Controls.Add(Me.grb4EnderecoEntrega)
        Me.panel0Principal.Controls.Add(Me.grp3InfoOpcionaisConsentimento)
        Me.panel0Principal.Controls.Add(Me.grp2InfoViajante)
        Me.panel0Principal.Controls.Add(Me.grp1InfoLivroAgrotoxico)
        Me.panel0Principal.Controls.Add(Me.grp0InfoNotaFiscal)
        Me.panel0Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel0Principal.Location = New System.Drawing.Point(0, 0)
        Me.panel0Principal.Name = "panel0Principal"
        Me.panel0Principal.Size = New System.Drawing.Size(1245, 829)
        Me.panel0Principal.TabIndex = 347
        '
        'grb8Retencoes
        '
        Me.grb8Retencoes.Controls.Add(Me.Panel165)
        Me.grb8Retencoes.Controls.Add(Me.Panel164)
        Me.grb8Retencoes.Controls.Add(Me.Panel163)
        Me.grb8Retencoes.Controls.Add(Me.pnlModoPrestacao)
        Me.grb8Retencoes.Controls.Add(Me.Panel12)
        Me.grb8Retencoes.Controls.Add(Me.Panel11)
        Me.grb8Retencoes.Controls.Add(Me.Panel18)
        Me.grb8Retencoes.Controls.Add(Me.pnlAliquotaRedGov)
        Me.grb8Retencoes.Controls.Add(Me.Panel162)
        Me.grb8Retencoes.Controls.Add(Me.Panel16)
        Me.grb8Retencoes.Controls.Add(Me.Panel14)
        Me.grb8Retencoes.Controls.Add(Me.Panel21)
        Me.grb8Retencoes.Controls.Add(Me.pnlAliquotaSenar)
        Me.grb8Retencoes.Controls.Add(Me.pnl_PrFunrural)
        Me.grb8Retencoes.Controls.Add(Me.Panel60)
        Me.grb8Retencoes.Controls.Add(Me.pnlTipoDesconto)
        Me.grb8Retencoes.Controls.Add(Me.Panel161)
        Me.grb8Retencoes.Controls.Add(Me.Panel160)
        Me.grb8Retencoes.Controls.Add(Me.Panel159)
        Me.grb8Retencoes.Controls.Add(Me.Panel158)
        Me.grb8Retencoes.Controls.Add(Me.Panel157)
        Me.grb8Retencoes.Controls.Add(Me.Panel156)
        Me.grb8Retencoes.Controls.Add(Me.Panel155)
        Me.grb8Retencoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.grb8Retencoes.Location = New System.Drawing.Point(0, 4133)
        Me.grb8Retencoes.Name = "grb8Retencoes"
        Me.grb8Retencoes.Size = New System.Drawing.Size(1228, 582)
        Me.grb8Retencoes.TabIndex = 352
        Me.grb8Retencoes.TabStop = False
        Me.grb8Retencoes.Tag = "tag_Configuracao_Retencoes"
        Me.grb8Retencoes.Text = " Configurações de Tributos"
        '
        'Panel165
        '
        Me.Panel165.Controls.Add(Me.cmbTipoFomentoTomador)
        Me.Panel165.Controls.Add(Me.Label173)
        Me.Panel165.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel165.Location = New System.Drawing.Point(3, 547)
        Me.Panel165.Name = "Panel165"
        Me.Panel165.Size = New System.Drawing.Size(1222, 24)
        Me.Panel165.TabIndex = 372
        Me.Panel165.Tag = "tag_IsentoICMS"
        '
        'cmbTipoFomentoTomador
        '
        Me.cmbTipoFomentoTomador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoFomentoTomador.FormattingEnabled = True
        Me.cmbTipoFomentoTomador.Items.AddRange(New Object() {"00 - Desconhecido (tipo não informado na nota de origem)", "01 - Nenhum", "02 - Adm. Pública e Repr. Internacional", "03 - Alugueis e Arrend. Mercantil de maquinas, equip., embarc. e aeronaves", "04 - Arrendamento Mercantil de aeronave para empresa de transporte aéreo público", "05 - Comissão a agentes externos na exportação", "06 - Despesas de armazenagem, mov. e transporte de carga no exterior", "07 - Eventos FIFA (subsidiária)", "08 - Eventos FIFA", "09 - Fretes, arrendamentos de embarcações ou aeronaves e outros", "10 - Material Aeronáutico", "11 - Promoção de Bens no Exterior", "12 - Promoção de Dest. Turísticos Brasileiros", "13 - Promoção do Brasil no Exterior", "14 - Promoção Serviços no Exterior", "15 - RECINE", "16 - RECOPA", "17 - Registro e Manutenção de marcas, patentes e cultivares", "18 - REICOMP", "19 - REIDI", "20 - REPENEC", "21 - REPES", "22 - RETAERO", "23 - RETID", "24 - Royalties, Assistência Técnica, Científica e Assemelhados", "25 - Serviços de avaliação da conformidade vinculados aos Acordos da OMC", "26 - ZPE"})
        Me.cmbTipoFomentoTomador.Location = New System.Drawing.Point(209, 3)
        Me.cmbTipoFomentoTomador.Name = "cmbTipoFomentoTomador"
        Me.cmbTipoFomentoTomador.Size = New System.Drawing.Size(213, 21)
        Me.cmbTipoFomentoTomador.TabIndex = 14
        Me.cmbTipoFomentoTomador.Tag = "tag_TipoFomentoTomador"
        '
        'Label173
        '
        Me.Label173.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label173.Location = New System.Drawing.Point(12, 7)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(191, 13)
        Me.Label173.TabIndex = 188
        Me.Label173.Tag = "tag_TipoFomentoTomador"
        Me.Label173.Text = "Tipo Fomento (Tomador)"
        Me.Label173.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel164
        '
        Me.Panel164.Controls.Add(Me.cmbTipoFomentoPrestador)
        Me.Panel164.Controls.Add(Me.Label27)
        Me.Panel164.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel164.Location = New System.Drawing.Point(3, 523)
        Me.Panel164.Name = "Panel164"
        Me.Panel164.Size = New System.Drawing.Size(1222, 24)
        Me.Panel164.TabIndex = 371
        Me.Panel164.Tag = "tag_IsentoICMS"
        '
        'cmbTipoFomentoPrestador
        '
        Me.cmbTipoFomentoPrestador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoFomentoPrestador.FormattingEnabled = True
        Me.cmbTipoFomentoPrestador.Items.AddRange(New Object() {"00 - Desconhecido (tipo não informado na nota de origem)", "01 - Nenhum", "02 - ACC - Adiantamento sobre Contrato de Câmbio – Redução a Zero do IR e do IOF", "03 - ACE – Adiantamento sobre Cambiais Entregues - Redução a Zero do IR e do IOF", "04 - BNDES-Exim Pós-Embarque – Serviços", "05 - BNDES-Exim Pré-Embarque - Serviços", "06 - FGE - Fundo de Garantia à Exportação", "07 - PROEX - EQUALIZAÇÃO", "08 - PROEX - Financiamento"})
        Me.cmbTipoFomentoPrestador.Location = New System.Drawing.Point(209, 3)
        Me.cmbTipoFomentoPrestador.Name = "cmbTipoFomentoPrestador"
        Me.cmbTipoFomentoPrestador.Size = New System.Drawing.Size(213, 21)
        Me.cmbTipoFomentoPrestador.TabIndex = 14
        Me.cmbTipoFomentoPrestador.Tag = "tag_TipoFomentoPrestador"
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(12, 7)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(191, 13)
        Me.Label27.TabIndex = 188
        Me.Label27.Tag = "tag_TipoFomentoPrestador"
        Me.Label27.Text = "Tipo Fomento (Prestador)"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel163
        '
        Me.Panel163.Controls.Add(Me.cmbVinculoPrestacao)
        Me.Panel163.Controls.Add(Me.Label26)
        Me.Panel163.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel163.Location = New System.Drawing.Point(3, 499)
        Me.Panel163.Name = "Panel163"
        Me.Panel163.Size = New System.Drawing.Size(1222, 24)
        Me.Panel163.TabIndex = 370
        Me.Panel163.Tag = "tag_IsentoICMS"
        '
        'cmbVinculoPrestacao
        '
        Me.cmbVinculoPrestacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVinculoPrestacao.FormattingEnabled = True
        Me.cmbVinculoPrestacao.Items.AddRange(New Object() {"0 - Sem vínculo com o tomador/Prestador", "1 - Controlada", "2 - Controladora", "3 - Coligada", "4 - Matriz", "5 - Filial ou sucursal", "6 - Outro vínculo"})
        Me.cmbVinculoPrestacao.Location = New System.Drawing.Point(209, 3)
        Me.cmbVinculoPrestacao.Name = "cmbVinculoPrestacao"
        Me.cmbVinculoPrestacao.Size = New System.Drawing.Size(213, 21)
        Me.cmbVinculoPrestacao.TabIndex = 14
        Me.cmbVinculoPrestacao.Tag = "tag_VinculoPrestacao"
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(12, 7)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(191, 13)
        Me.Label26.TabIndex = 188
        Me.Label26.Tag = "tag_VinculoPrestacao"
        Me.Label26.Text = "Vinculo de Prestação"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlModoPrestacao
        '
        Me.pnlModoPrestacao.Controls.Add(Me.cmbModoPrestacao)
        Me.pnlModoPrestacao.Controls.Add(Me.Label22)
        Me.pnlModoPrestacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlModoPrestacao.Location = New System.Drawing.Point(3, 475)
        Me.pnlModoPrestacao.Name = "pnlModoPrestacao"
        Me.pnlModoPrestacao.Size = New System.Drawing.Size(1222, 24)
        Me.pnlModoPrestacao.TabIndex = 369
        Me.pnlModoPrestacao.Tag = "tag_IsentoICMS"
        '
        'cmbModoPrestacao
        '
        Me.cmbModoPrestacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModoPrestacao.FormattingEnabled = True
        Me.cmbModoPrestacao.Items.AddRange(New Object() {"0 - Desconhecido (tipo não informado na nota de origem)", "1 - Transfronteiriço", "2 - Consumo no Brasil", "3 - Presença Comercial no Exterior", "4 - Movimento Temporário de Pessoas Físicas"})
        Me.cmbModoPrestacao.Location = New System.Drawing.Point(209, 3)
        Me.cmbModoPrestacao.Name = "cmbModoPrestacao"
        Me.cmbModoPrestacao.Size = New System.Drawing.Size(213, 21)
        Me.cmbModoPrestacao.TabIndex = 14
        Me.cmbModoPrestacao.Tag = "tag_ModoPrestacao"
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(12, 7)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(191, 13)
        Me.Label22.TabIndex = 188
        Me.Label22.Tag = "tag_ModoPrestacao"
        Me.Label22.Text = "Modo Prestação"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.cmb_IsentoICMS)
        Me.Panel12.Controls.Add(Me.Label77)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(3, 451)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1222, 24)
        Me.Panel12.TabIndex = 368
        Me.Panel12.Tag = "tag_IsentoICMS"
        '
        'cmb_IsentoICMS
        '
        Me.cmb_IsentoICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IsentoICMS.FormattingEnabled = True
        Me.cmb_IsentoICMS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_IsentoICMS.Location = New System.Drawing.Point(209, 3)
        Me.cmb_IsentoICMS.Name = "cmb_IsentoICMS"
        Me.cmb_IsentoICMS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_IsentoICMS.TabIndex = 14
        Me.cmb_IsentoICMS.Tag = "tag_IsentoICMS"
        '
        'Label77
        '
        Me.Label77.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.Location = New System.Drawing.Point(12, 7)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(191, 13)
        Me.Label77.TabIndex = 188
        Me.Label77.Tag = "tag_IsentoICMS"
        Me.Label77.Text = "Isento Icms"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.cmb_IsentoPISCOFINS)
        Me.Panel11.Controls.Add(Me.Label76)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(3, 427)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1222, 24)
        Me.Panel11.TabIndex = 367
        Me.Panel11.Tag = "tag_IsentoPISCOFINS"
        '
        'cmb_IsentoPISCOFINS
        '
        Me.cmb_IsentoPISCOFINS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IsentoPISCOFINS.FormattingEnabled = True
        Me.cmb_IsentoPISCOFINS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_IsentoPISCOFINS.Location = New System.Drawing.Point(209, 2)
        Me.cmb_IsentoPISCOFINS.Name = "cmb_IsentoPISCOFINS"
        Me.cmb_IsentoPISCOFINS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_IsentoPISCOFINS.TabIndex = 13
        Me.cmb_IsentoPISCOFINS.Tag = "tag_IsentoPISCOFINS"
        '
        'Label76
        '
        Me.Label76.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(12, 7)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(191, 13)
        Me.Label76.TabIndex = 189
        Me.Label76.Tag = "tag_IsentoPISCOFINS"
        Me.Label76.Text = "Isento Pis/Cofins"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.cmb_ContruinteICMSRegimeEspecial)
        Me.Panel18.Controls.Add(Me.Label137)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(3, 401)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1222, 26)
        Me.Panel18.TabIndex = 366
        Me.Panel18.Tag = "tag_ContruinteICMSRegimeEspecial"
        '
        'cmb_ContruinteICMSRegimeEspecial
        '
        Me.cmb_ContruinteICMSRegimeEspecial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ContruinteICMSRegimeEspecial.FormattingEnabled = True
        Me.cmb_ContruinteICMSRegimeEspecial.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ContruinteICMSRegimeEspecial.Location = New System.Drawing.Point(209, 3)
        Me.cmb_ContruinteICMSRegimeEspecial.Name = "cmb_ContruinteICMSRegimeEspecial"
        Me.cmb_ContruinteICMSRegimeEspecial.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ContruinteICMSRegimeEspecial.TabIndex = 21
        Me.cmb_ContruinteICMSRegimeEspecial.Tag = "tag_ContruinteICMSRegimeEspecial"
        '
        'Label137
        '
        Me.Label137.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label137.Location = New System.Drawing.Point(12, 7)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(191, 13)
        Me.Label137.TabIndex = 274
        Me.Label137.Tag = "tag_ContruinteICMSRegimeEspecial"
        Me.Label137.Text = "Contrib. ICMS Regime Especial"
        Me.Label137.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlAliquotaRedGov
        '
        Me.pnlAliquotaRedGov.Controls.Add(Me.txtAliquotaGovernamental)
        Me.pnlAliquotaRedGov.Controls.Add(Me.Label172)
        Me.pnlAliquotaRedGov.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAliquotaRedGov.Location = New System.Drawing.Point(3, 377)
        Me.pnlAliquotaRedGov.Name = "pnlAliquotaRedGov"
        Me.pnlAliquotaRedGov.Size = New System.Drawing.Size(1222, 24)
        Me.pnlAliquotaRedGov.TabIndex = 363
        Me.pnlAliquotaRedGov.Tag = "tag_PrRedEnteGov"
        '
        'txtAliquotaGovernamental
        '
        Me.txtAliquotaGovernamental.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaGovernamental.Location = New System.Drawing.Point(209, 3)
        Me.txtAliquotaGovernamental.MaxLength = 9
        Me.txtAliquotaGovernamental.Name = "txtAliquotaGovernamental"
        Me.txtAliquotaGovernamental.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaGovernamental.TabIndex = 219
        Me.txtAliquotaGovernamental.Tag = "tag_PrRedGovernamental"
        Me.txtAliquotaGovernamental.Text = "0,00"
        Me.txtAliquotaGovernamental.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label172
        '
        Me.Label172.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label172.Location = New System.Drawing.Point(12, 7)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(191, 13)
        Me.Label172.TabIndex = 220
        Me.Label172.Tag = "tag_PrRedGovernamental"
        Me.Label172.Text = "% Redução Ente Governamental"
        Me.Label172.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel162
        '
        Me.Panel162.Controls.Add(Me.cmbTipoEnteGovernamental)
        Me.Panel162.Controls.Add(Me.Label171)
        Me.Panel162.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel162.Location = New System.Drawing.Point(3, 353)
        Me.Panel162.Name = "Panel162"
        Me.Panel162.Size = New System.Drawing.Size(1222, 24)
        Me.Panel162.TabIndex = 366
        Me.Panel162.Tag = "tag_TipoEnteGovernamental"
        '
        'cmbTipoEnteGovernamental
        '
        Me.cmbTipoEnteGovernamental.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoEnteGovernamental.Enabled = False
        Me.cmbTipoEnteGovernamental.FormattingEnabled = True
        Me.cmbTipoEnteGovernamental.Location = New System.Drawing.Point(209, 3)
        Me.cmbTipoEnteGovernamental.Name = "cmbTipoEnteGovernamental"
        Me.cmbTipoEnteGovernamental.Size = New System.Drawing.Size(213, 21)
        Me.cmbTipoEnteGovernamental.TabIndex = 19
        Me.cmbTipoEnteGovernamental.Tag = "tag_TipoEnteGovernamental"
        '
        'Label171
        '
        Me.Label171.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label171.Location = New System.Drawing.Point(12, 7)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(191, 13)
        Me.Label171.TabIndex = 268
        Me.Label171.Tag = "tag_TipoEnteGovernamental"
        Me.Label171.Text = "Tipo Ente Governamental"
        Me.Label171.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.cmb_Entidade_Publica)
        Me.Panel16.Controls.Add(Me.Label129)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(3, 329)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1222, 24)
        Me.Panel16.TabIndex = 365
        Me.Panel16.Tag = "tag_ConfiguracaodaEntidade"
        '
        'cmb_Entidade_Publica
        '
        Me.cmb_Entidade_Publica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Entidade_Publica.FormattingEnabled = True
        Me.cmb_Entidade_Publica.Items.AddRange(New Object() {"Configuração Padrão", "Entidade Pública", "Cooperativa"})
        Me.cmb_Entidade_Publica.Location = New System.Drawing.Point(209, 3)
        Me.cmb_Entidade_Publica.Name = "cmb_Entidade_Publica"
        Me.cmb_Entidade_Publica.Size = New System.Drawing.Size(213, 21)
        Me.cmb_Entidade_Publica.TabIndex = 19
        Me.cmb_Entidade_Publica.Tag = "tag_ConfiguracaodaEntidade"
        '
        'Label129
        '
        Me.Label129.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label129.Location = New System.Drawing.Point(12, 7)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(191, 13)
        Me.Label129.TabIndex = 268
        Me.Label129.Tag = "tag_ConfiguracaodaEntidade"
        Me.Label129.Text = "Configuração da Entidade"
        Me.Label129.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.cmb_Tributacao)
        Me.Panel14.Controls.Add(Me.Label8)
        Me.Panel14.Controls.Add(Me.lkb_Consulta_Site_Simples_Nacional)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(3, 305)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1222, 24)
        Me.Panel14.TabIndex = 364
        Me.Panel14.Tag = "tag_Tributacao"
        '
        'cmb_Tributacao
        '
        Me.cmb_Tributacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tributacao.FormattingEnabled = True
        Me.cmb_Tributacao.Items.AddRange(New Object() {"1-A definir", "2-Lucro Real", "3-Presumido", "4-Simples", "5-MEI - Micro Empreendedor Individual"})
        Me.cmb_Tributacao.Location = New System.Drawing.Point(209, 3)
        Me.cmb_Tributacao.Name = "cmb_Tributacao"
        Me.cmb_Tributacao.Size = New System.Drawing.Size(213, 21)
        Me.cmb_Tributacao.TabIndex = 16
        Me.cmb_Tributacao.Tag = "tag_Tributacao"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(191, 13)
        Me.Label8.TabIndex = 199
        Me.Label8.Tag = "tag_Tributacao"
        Me.Label8.Text = "Tributação"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lkb_Consulta_Site_Simples_Nacional
        '
        Me.lkb_Consulta_Site_Simples_Nacional.AutoSize = True
        Me.lkb_Consulta_Site_Simples_Nacional.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lkb_Consulta_Site_Simples_Nacional.Location = New System.Drawing.Point(427, 7)
        Me.lkb_Consulta_Site_Simples_Nacional.Name = "lkb_Consulta_Site_Simples_Nacional"
        Me.lkb_Consulta_Site_Simples_Nacional.Size = New System.Drawing.Size(247, 13)
        Me.lkb_Consulta_Site_Simples_Nacional.TabIndex = 17
        Me.lkb_Consulta_Site_Simples_Nacional.TabStop = True
        Me.lkb_Consulta_Site_Simples_Nacional.Tag = "tag_Tributacao"
        Me.lkb_Consulta_Site_Simples_Nacional.Text = "Link para consulta se optantes do simples nacional"
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.txt_IE_Subs_Tributario)
        Me.Panel21.Controls.Add(Me.Label11)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(3, 281)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1222, 24)
        Me.Panel21.TabIndex = 363
        Me.Panel21.Tag = "tag_IE_Subs_Tributario"
        '
        'txt_IE_Subs_Tributario
        '
        Me.txt_IE_Subs_Tributario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IE_Subs_Tributario.Location = New System.Drawing.Point(209, 3)
        Me.txt_IE_Subs_Tributario.MaxLength = 20
        Me.txt_IE_Subs_Tributario.Name = "txt_IE_Subs_Tributario"
        Me.txt_IE_Subs_Tributario.Size = New System.Drawing.Size(86, 21)
        Me.txt_IE_Subs_Tributario.TabIndex = 24
        Me.txt_IE_Subs_Tributario.Tag = "tag_IE_Subs_Tributario"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(191, 13)
        Me.Label11.TabIndex = 105
        Me.Label11.Tag = "tag_IE_Subs_Tributario"
        Me.Label11.Text = "I.E. Subst. Tributário"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlAliquotaSenar
        '
        Me.pnlAliquotaSenar.Controls.Add(Me.txtAliquotaSenar)
        Me.pnlAliquotaSenar.Controls.Add(Me.LabelAliquotaSenar)
        Me.pnlAliquotaSenar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAliquotaSenar.Location = New System.Drawing.Point(3, 257)
        Me.pnlAliquotaSenar.Name = "pnlAliquotaSenar"
        Me.pnlAliquotaSenar.Size = New System.Drawing.Size(1222, 24)
        Me.pnlAliquotaSenar.TabIndex = 362
        Me.pnlAliquotaSenar.Tag = "tag_PrSenar"
        '
        'txtAliquotaSenar
        '
        Me.txtAliquotaSenar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaSenar.Location = New System.Drawing.Point(209, 3)
        Me.txtAliquotaSenar.MaxLength = 9
        Me.txtAliquotaSenar.Name = "txtAliquotaSenar"
        Me.txtAliquotaSenar.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaSenar.TabIndex = 219
        Me.txtAliquotaSenar.Tag = "tag_PrSenar"
        Me.txtAliquotaSenar.Text = "0,00"
        Me.txtAliquotaSenar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelAliquotaSenar
        '
        Me.LabelAliquotaSenar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAliquotaSenar.Location = New System.Drawing.Point(12, 7)
        Me.LabelAliquotaSenar.Name = "LabelAliquotaSenar"
        Me.LabelAliquotaSenar.Size = New System.Drawing.Size(191, 13)
        Me.LabelAliquotaSenar.TabIndex = 220
        Me.LabelAliquotaSenar.Tag = "tag_PrSenar"
        Me.LabelAliquotaSenar.Text = "% Senar"
        Me.LabelAliquotaSenar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_PrFunrural
        '
        Me.pnl_PrFunrural.Controls.Add(Me.txt_PrFunrural)
        Me.pnl_PrFunrural.Controls.Add(Me.Label155)
        Me.pnl_PrFunrural.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_PrFunrural.Location = New System.Drawing.Point(3, 233)
        Me.pnl_PrFunrural.Name = "pnl_PrFunrural"
        Me.pnl_PrFunrural.Size = New System.Drawing.Size(1222, 24)
        Me.pnl_PrFunrural.TabIndex = 361
        Me.pnl_PrFunrural.Tag = "tag_PrFunrural"
        '
        'txt_PrFunrural
        '
        Me.txt_PrFunrural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrFunrural.Location = New System.Drawing.Point(209, 3)
        Me.txt_PrFunrural.MaxLength = 9
        Me.txt_PrFunrural.Name = "txt_PrFunrural"
        Me.txt_PrFunrural.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrFunrural.TabIndex = 217
        Me.txt_PrFunrural.Tag = "tag_PrFunrural"
        Me.txt_PrFunrural.Text = "0,00"
        Me.txt_PrFunrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label155
        '
        Me.Label155.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label155.Location = New System.Drawing.Point(12, 7)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(191, 13)
        Me.Label155.TabIndex = 218
        Me.Label155.Tag = "tag_PrFunrural"
        Me.Label155.Text = "% Funrural"
        Me.Label155.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel60
        '
        Me.Panel60.Controls.Add(Me.txtPercentualRatFunrural)
        Me.Panel60.Controls.Add(Me.Label168)
        Me.Panel60.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel60.Location = New System.Drawing.Point(3, 209)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Size = New System.Drawing.Size(1222, 24)
        Me.Panel60.TabIndex = 360
        Me.Panel60.Tag = "tag_PrRat"
        '
        'txtPercentualRatFunrural
        '
        Me.txtPercentualRatFunrural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualRatFunrural.Location = New System.Drawing.Point(209, 2)
        Me.txtPercentualRatFunrural.MaxLength = 9
        Me.txtPercentualRatFunrural.Name = "txtPercentualRatFunrural"
        Me.txtPercentualRatFunrural.Size = New System.Drawing.Size(86, 21)
        Me.txtPercentualRatFunrural.TabIndex = 219
        Me.txtPercentualRatFunrural.Tag = "tag_PrRat"
        Me.txtPercentualRatFunrural.Text = "0,00"
        Me.txtPercentualRatFunrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label168
        '
        Me.Label168.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label168.Location = New System.Drawing.Point(12, 6)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(191, 13)
        Me.Label168.TabIndex = 218
        Me.Label168.Tag = "tag_PrRat"
        Me.Label168.Text = "% RAT"
        Me.Label168.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlTipoDesconto
        '
        Me.pnlTipoDesconto.Controls.Add(Me.cmbTipoDescontoFunrural)
        Me.pnlTipoDesconto.Controls.Add(Me.Label167)
        Me.pnlTipoDesconto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoDesconto.Location = New System.Drawing.Point(3, 185)
        Me.pnlTipoDesconto.Name = "pnlTipoDesconto"
        Me.pnlTipoDesconto.Size = New System.Drawing.Size(1222, 24)
        Me.pnlTipoDesconto.TabIndex = 359
        Me.pnlTipoDesconto.Tag = "tag_TipoDescontoFunrural"
        '
        'cmbTipoDescontoFunrural
        '
        Me.cmbTipoDescontoFunrural.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDescontoFunrural.FormattingEnabled = True
        Me.cmbTipoDescontoFunrural.Items.AddRange(New Object() {"Desconto sobre a Comercialização", "Desconto sobre a Folha de Pagamento"})
        Me.cmbTipoDescontoFunrural.Location = New System.Drawing.Point(209, 2)
        Me.cmbTipoDescontoFunrural.Name = "cmbTipoDescontoFunrural"
        Me.cmbTipoDescontoFunrural.Size = New System.Drawing.Size(213, 21)
        Me.cmbTipoDescontoFunrural.TabIndex = 220
        Me.cmbTipoDescontoFunrural.Tag = "tag_TipoDescontoFunrural"
        '
        'Label167
        '
        Me.Label167.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label167.Location = New System.Drawing.Point(12, 6)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(191, 13)
        Me.Label167.TabIndex = 218
        Me.Label167.Tag = "tag_TipoDescontoFunrural"
        Me.Label167.Text = "Tipo de Desconto - Funrural"
        Me.Label167.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel161
        '
        Me.Panel161.Controls.Add(Me.cmb_Retem_CSLL)
        Me.Panel161.Controls.Add(Me.Label133)
        Me.Panel161.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel161.Location = New System.Drawing.Point(3, 161)
        Me.Panel161.Name = "Panel161"
        Me.Panel161.Size = New System.Drawing.Size(1222, 24)
        Me.Panel161.TabIndex = 358
        Me.Panel161.Tag = "tag_RetemCsll"
        '
        'cmb_Retem_CSLL
        '
        Me.cmb_Retem_CSLL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Retem_CSLL.FormattingEnabled = True
        Me.cmb_Retem_CSLL.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Retem_CSLL.Location = New System.Drawing.Point(209, 2)
        Me.cmb_Retem_CSLL.Name = "cmb_Retem_CSLL"
        Me.cmb_Retem_CSLL.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Retem_CSLL.TabIndex = 6
        Me.cmb_Retem_CSLL.Tag = "tag_RetemCsll"
        '
        'Label133
        '
        Me.Label133.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label133.Location = New System.Drawing.Point(12, 6)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(191, 13)
        Me.Label133.TabIndex = 272
        Me.Label133.Tag = "tag_RetemCsll"
        Me.Label133.Text = "Retem CSLL"
        Me.Label133.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel160
        '
        Me.Panel160.Controls.Add(Me.cmb_Retem_Cofins)
        Me.Panel160.Controls.Add(Me.Label132)
        Me.Panel160.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel160.Location = New System.Drawing.Point(3, 137)
        Me.Panel160.Name = "Panel160"
        Me.Panel160.Size = New System.Drawing.Size(1222, 24)
        Me.Panel160.TabIndex = 357
        Me.Panel160.Tag = "tag_RetemCofins"
        '
        'cmb_Retem_Cofins
        '
        Me.cmb_Retem_Cofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Retem_Cofins.FormattingEnabled = True
        Me.cmb_Retem_Cofins.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Retem_Cofins.Location = New System.Drawing.Point(209, 2)
        Me.cmb_Retem_Cofins.Name = "cmb_Retem_Cofins"
        Me.cmb_Retem_Cofins.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Retem_Cofins.TabIndex = 5
        Me.cmb_Retem_Cofins.Tag = "tag_RetemCofins"
        '
        'Label132
        '
        Me.Label132.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label132.Location = New System.Drawing.Point(12, 6)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(191, 13)
        Me.Label132.TabIndex = 271
        Me.Label132.Tag = "tag_RetemCofins"
        Me.Label132.Text = "Retem COFINS"
        Me.Label132.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel159
        '
        Me.Panel159.Controls.Add(Me.cmb_Retem_PIS)
        Me.Panel159.Controls.Add(Me.Label131)
        Me.Panel159.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel159.Location = New System.Drawing.Point(3, 113)
        Me.Panel159.Name = "Panel159"
        Me.Panel159.Size = New System.Drawing.Size(1222, 24)
        Me.Panel159.TabIndex = 356
        Me.Panel159.Tag = "tag_RetemPis"
        '
        'cmb_Retem_PIS
        '
        Me.cmb_Retem_PIS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Retem_PIS.FormattingEnabled = True
        Me.cmb_Retem_PIS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Retem_PIS.Location = New System.Drawing.Point(209, 2)
        Me.cmb_Retem_PIS.Name = "cmb_Retem_PIS"
        Me.cmb_Retem_PIS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Retem_PIS.TabIndex = 4
        Me.cmb_Retem_PIS.Tag = "tag_RetemPis"
        '
        'Label131
        '
        Me.Label131.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label131.Location = New System.Drawing.Point(12, 6)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(191, 13)
        Me.Label131.TabIndex = 270
        Me.Label131.Tag = "tag_RetemPis"
        Me.Label131.Text = "Retem PIS"
        Me.Label131.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel158
        '
        Me.Panel158.Controls.Add(Me.cmb_Retem_IRRF)
        Me.Panel158.Controls.Add(Me.Label128)
        Me.Panel158.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel158.Location = New System.Drawing.Point(3, 89)
        Me.Panel158.Name = "Panel158"
        Me.Panel158.Size = New System.Drawing.Size(1222, 24)
        Me.Panel158.TabIndex = 355
        Me.Panel158.Tag = "tag_RetemIrrf"
        '
        'cmb_Retem_IRRF
        '
        Me.cmb_Retem_IRRF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Retem_IRRF.FormattingEnabled = True
        Me.cmb_Retem_IRRF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Retem_IRRF.Location = New System.Drawing.Point(209, 1)
        Me.cmb_Retem_IRRF.Name = "cmb_Retem_IRRF"
        Me.cmb_Retem_IRRF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Retem_IRRF.TabIndex = 3
        Me.cmb_Retem_IRRF.Tag = "tag_RetemIrrf"
        '
        'Label128
        '
        Me.Label128.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label128.Location = New System.Drawing.Point(12, 5)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(191, 13)
        Me.Label128.TabIndex = 266
        Me.Label128.Tag = "tag_RetemIrrf"
        Me.Label128.Text = "Retem IRRF"
        Me.Label128.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel157
        '
        Me.Panel157.Controls.Add(Me.cmb_Retem_INSS)
        Me.Panel157.Controls.Add(Me.Label127)
        Me.Panel157.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel157.Location = New System.Drawing.Point(3, 65)
        Me.Panel157.Name = "Panel157"
        Me.Panel157.Size = New System.Drawing.Size(1222, 24)
        Me.Panel157.TabIndex = 354
        Me.Panel157.Tag = "tag_RetemInss"
        '
        'cmb_Retem_INSS
        '
        Me.cmb_Retem_INSS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Retem_INSS.FormattingEnabled = True
        Me.cmb_Retem_INSS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Retem_INSS.Location = New System.Drawing.Point(209, 1)
        Me.cmb_Retem_INSS.Name = "cmb_Retem_INSS"
        Me.cmb_Retem_INSS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Retem_INSS.TabIndex = 2
        Me.cmb_Retem_INSS.Tag = "tag_RetemInss"
        '
        'Label127
        '
        Me.Label127.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label127.Location = New System.Drawing.Point(12, 5)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(191, 13)
        Me.Label127.TabIndex = 264
        Me.Label127.Tag = "tag_RetemInss"
        Me.Label127.Text = "Retem INSS"
        Me.Label127.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel156
        '
        Me.Panel156.Controls.Add(Me.cmb_Retem_ISS)
        Me.Panel156.Controls.Add(Me.Label120)
        Me.Panel156.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel156.Location = New System.Drawing.Point(3, 41)
        Me.Panel156.Name = "Panel156"
        Me.Panel156.Size = New System.Drawing.Size(1222, 24)
        Me.Panel156.TabIndex = 353
        Me.Panel156.Tag = "tag_RetemIss"
        '
        'cmb_Retem_ISS
        '
        Me.cmb_Retem_ISS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Retem_ISS.FormattingEnabled = True
        Me.cmb_Retem_ISS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Retem_ISS.Location = New System.Drawing.Point(209, 2)
        Me.cmb_Retem_ISS.Name = "cmb_Retem_ISS"
        Me.cmb_Retem_ISS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Retem_ISS.TabIndex = 1
        Me.cmb_Retem_ISS.Tag = "tag_RetemIss"
        '
        'Label120
        '
        Me.Label120.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label120.Location = New System.Drawing.Point(12, 6)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(191, 13)
        Me.Label120.TabIndex = 258
        Me.Label120.Tag = "tag_RetemIss"
        Me.Label120.Text = "Retem ISS"
        Me.Label120.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel155
        '
        Me.Panel155.Controls.Add(Me.cmb_Desconta_RetencaoNF)
        Me.Panel155.Controls.Add(Me.Label78)
        Me.Panel155.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel155.Location = New System.Drawing.Point(3, 17)
        Me.Panel155.Name = "Panel155"
        Me.Panel155.Size = New System.Drawing.Size(1222, 24)
        Me.Panel155.TabIndex = 352
        Me.Panel155.Tag = "tag_DescontaRetencoesTotalNF"
        '
        'cmb_Desconta_RetencaoNF
        '
        Me.cmb_Desconta_RetencaoNF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Desconta_RetencaoNF.FormattingEnabled = True
        Me.cmb_Desconta_RetencaoNF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Desconta_RetencaoNF.Location = New System.Drawing.Point(209, 2)
        Me.cmb_Desconta_RetencaoNF.Name = "cmb_Desconta_RetencaoNF"
        Me.cmb_Desconta_RetencaoNF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Desconta_RetencaoNF.TabIndex = 0
        Me.cmb_Desconta_RetencaoNF.Tag = "tag_DescontaRetencoesTotalNF"
        '
        'Label78
        '
        Me.Label78.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

    End Sub

End Class
