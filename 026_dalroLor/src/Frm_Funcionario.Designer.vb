Partial Class frm_Funcionario
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Funcionario))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_ClassificarEntidade = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_InformacoesDaAdmissao = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Feriados_Folgas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_NrCNPJ = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Fantasia = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_CEP = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Bairro = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Complemento = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_CxPostal = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_Letra = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Numero = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Endereco = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_Email = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_Site = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_Celular = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_Fax = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_Telefone = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_DDD = New System.Windows.Forms.TextBox()
        Me.lbl_Cidade = New System.Windows.Forms.Label()
        Me.btn_Cidade = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_Cidade = New System.Windows.Forms.TextBox()
        Me.gb_PessoaFisica = New System.Windows.Forms.GroupBox()
        Me.txt_NrRegistro = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txt_DtValidade_MOPP = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_RG_UF = New System.Windows.Forms.TextBox()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_DtValidade_CNH = New System.Windows.Forms.TextBox()
        Me.txt_RG_Orgao_Expedidor = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txt_NrCNH = New System.Windows.Forms.TextBox()
        Me.txt_NrMOPP = New System.Windows.Forms.TextBox()
        Me.txt_RG = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Profissao = New System.Windows.Forms.TextBox()
        Me.txt_Categoria_CNH = New System.Windows.Forms.TextBox()
        Me.txt_DtAniversario = New System.Windows.Forms.DateTimePicker()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txt_Naturalidade = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Escolaridade = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txt_EmpresaTrabalho = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txt_Conjuge = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txt_Mae = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txt_Pai = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.txt_NrCRC = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.txt_NrMatricula = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_NrCrea = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnl_PessoaFisica = New System.Windows.Forms.Panel()
        Me.pnl_BloquearNfVenda = New System.Windows.Forms.Panel()
        Me.cmbBloquearNFVenda = New System.Windows.Forms.ComboBox()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.txt_Filiais = New System.Windows.Forms.TextBox()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.pnl_ComissaoEntregaNf = New System.Windows.Forms.Panel()
        Me.txt_VlComissao_Entrega_NF = New System.Windows.Forms.TextBox()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.pnl_CRC = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.txtCadastroProfissionalCidasc = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.pnl_Crea = New System.Windows.Forms.Panel()
        Me.pnl_Matricula = New System.Windows.Forms.Panel()
        Me.pnl_Gerente = New System.Windows.Forms.Panel()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtGerente = New System.Windows.Forms.TextBox()
        Me.lbl_Gerente = New System.Windows.Forms.Label()
        Me.btnGerente = New System.Windows.Forms.Button()
        Me.pnl_Departamento = New System.Windows.Forms.Panel()
        Me.ehtDepartamento = New System.Windows.Forms.Integration.ElementHost()
        Me.UcPesquisaDepartamento1 = New dalroLor.ucPesquisaDepartamento()
        Me.pnl_Expediente = New System.Windows.Forms.Panel()
        Me.lbl_descricao = New System.Windows.Forms.Label()
        Me.btn_Expediente = New System.Windows.Forms.Button()
        Me.txt_Expediente = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.pnl_HoraExpediente = New System.Windows.Forms.Panel()
        Me.txthoraExpediente = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.btn_Operadora_Celular = New System.Windows.Forms.Button()
        Me.lbl_Operadora_Celular = New System.Windows.Forms.Label()
        Me.txt_Operadora_Celular = New System.Windows.Forms.TextBox()
        Me.Label156 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.txt_DDD_Celular = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnBuscarCep = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lay_Produto = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.gb_PessoaFisica.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnl_PessoaFisica.SuspendLayout()
        Me.pnl_BloquearNfVenda.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_ComissaoEntregaNf.SuspendLayout()
        Me.pnl_CRC.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.pnl_Crea.SuspendLayout()
        Me.pnl_Matricula.SuspendLayout()
        Me.pnl_Gerente.SuspendLayout()
        Me.pnl_Departamento.SuspendLayout()
        Me.pnl_Expediente.SuspendLayout()
        Me.pnl_HoraExpediente.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.lay_Produto.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Importar_Doc, Me.btn_Detalhamento, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1752, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ClassificarEntidade, Me.btn_InformacoesDaAdmissao, Me.btn_Feriados_Folgas})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_ClassificarEntidade
        '
        Me.btn_ClassificarEntidade.Name = "btn_ClassificarEntidade"
        Me.btn_ClassificarEntidade.Size = New System.Drawing.Size(211, 22)
        Me.btn_ClassificarEntidade.Text = "Classificar Entidade"
        '
        'btn_InformacoesDaAdmissao
        '
        Me.btn_InformacoesDaAdmissao.Name = "btn_InformacoesDaAdmissao"
        Me.btn_InformacoesDaAdmissao.Size = New System.Drawing.Size(211, 22)
        Me.btn_InformacoesDaAdmissao.Text = "Informações da Admissão"
        '
        'btn_Feriados_Folgas
        '
        Me.btn_Feriados_Folgas.Name = "btn_Feriados_Folgas"
        Me.btn_Feriados_Folgas.Size = New System.Drawing.Size(211, 22)
        Me.btn_Feriados_Folgas.Text = "Feriados/Folgas"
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(100, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(85, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "CNPJ/CPF"
        '
        'txt_NrCNPJ
        '
        Me.txt_NrCNPJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCNPJ.Location = New System.Drawing.Point(161, 96)
        Me.txt_NrCNPJ.MaxLength = 14
        Me.txt_NrCNPJ.Name = "txt_NrCNPJ"
        Me.txt_NrCNPJ.Size = New System.Drawing.Size(116, 21)
        Me.txt_NrCNPJ.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(67, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Razão Social"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(161, 49)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(532, 21)
        Me.txt_Entidade.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(55, 76)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Nome Fantasia"
        '
        'txt_Fantasia
        '
        Me.txt_Fantasia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fantasia.Location = New System.Drawing.Point(161, 73)
        Me.txt_Fantasia.Name = "txt_Fantasia"
        Me.txt_Fantasia.Size = New System.Drawing.Size(532, 21)
        Me.txt_Fantasia.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(120, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "CEP"
        '
        'txt_CEP
        '
        Me.txt_CEP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CEP.Location = New System.Drawing.Point(163, 3)
        Me.txt_CEP.MaxLength = 8
        Me.txt_CEP.Name = "txt_CEP"
        Me.txt_CEP.Size = New System.Drawing.Size(60, 21)
        Me.txt_CEP.TabIndex = 5
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(106, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 13)
        Me.Label12.TabIndex = 48
        Me.Label12.Text = "Bairro"
        '
        'txt_Bairro
        '
        Me.txt_Bairro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Bairro.Location = New System.Drawing.Point(163, 3)
        Me.txt_Bairro.Name = "txt_Bairro"
        Me.txt_Bairro.Size = New System.Drawing.Size(335, 21)
        Me.txt_Bairro.TabIndex = 13
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(75, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 46
        Me.Label13.Tag = "tag_Complemento"
        Me.Label13.Text = "Complemento"
        '
        'txt_Complemento
        '
        Me.txt_Complemento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Complemento.Location = New System.Drawing.Point(163, 3)
        Me.txt_Complemento.Name = "txt_Complemento"
        Me.txt_Complemento.Size = New System.Drawing.Size(158, 21)
        Me.txt_Complemento.TabIndex = 12
        Me.txt_Complemento.Tag = "tag_Complemento"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(81, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 13)
        Me.Label14.TabIndex = 44
        Me.Label14.Tag = "tag_CxPostal"
        Me.Label14.Text = "Caixa Postal"
        '
        'txt_CxPostal
        '
        Me.txt_CxPostal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CxPostal.Location = New System.Drawing.Point(163, 3)
        Me.txt_CxPostal.Name = "txt_CxPostal"
        Me.txt_CxPostal.Size = New System.Drawing.Size(60, 21)
        Me.txt_CxPostal.TabIndex = 11
        Me.txt_CxPostal.Tag = "tag_CxPostal"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(115, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(32, 13)
        Me.Label15.TabIndex = 42
        Me.Label15.Tag = "tag_Letra"
        Me.Label15.Text = "Letra"
        '
        'txt_Letra
        '
        Me.txt_Letra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Letra.Location = New System.Drawing.Point(163, 3)
        Me.txt_Letra.Name = "txt_Letra"
        Me.txt_Letra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Letra.TabIndex = 10
        Me.txt_Letra.Tag = "tag_Letra"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(103, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(44, 13)
        Me.Label16.TabIndex = 40
        Me.Label16.Tag = "tag_Numero"
        Me.Label16.Text = "Número"
        '
        'txt_Numero
        '
        Me.txt_Numero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Numero.Location = New System.Drawing.Point(163, 3)
        Me.txt_Numero.Name = "txt_Numero"
        Me.txt_Numero.Size = New System.Drawing.Size(60, 21)
        Me.txt_Numero.TabIndex = 9
        Me.txt_Numero.Tag = "tag_Numero"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(88, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(59, 13)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "Endereço"
        '
        'txt_Endereco
        '
        Me.txt_Endereco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Endereco.Location = New System.Drawing.Point(163, 3)
        Me.txt_Endereco.Name = "txt_Endereco"
        Me.txt_Endereco.Size = New System.Drawing.Size(532, 21)
        Me.txt_Endereco.TabIndex = 8
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(116, 6)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(31, 13)
        Me.Label22.TabIndex = 64
        Me.Label22.Tag = "tag_Email"
        Me.Label22.Text = "Email"
        '
        'txt_Email
        '
        Me.txt_Email.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Email.Location = New System.Drawing.Point(163, 3)
        Me.txt_Email.MaxLength = 1000
        Me.txt_Email.Name = "txt_Email"
        Me.txt_Email.Size = New System.Drawing.Size(335, 21)
        Me.txt_Email.TabIndex = 19
        Me.txt_Email.Tag = "tag_Email"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(122, 6)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(25, 13)
        Me.Label23.TabIndex = 62
        Me.Label23.Tag = "tag_Site"
        Me.Label23.Text = "Site"
        '
        'txt_Site
        '
        Me.txt_Site.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Site.Location = New System.Drawing.Point(163, 3)
        Me.txt_Site.MaxLength = 50
        Me.txt_Site.Name = "txt_Site"
        Me.txt_Site.Size = New System.Drawing.Size(335, 21)
        Me.txt_Site.TabIndex = 18
        Me.txt_Site.Tag = "tag_Site"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(107, 6)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 13)
        Me.Label24.TabIndex = 60
        Me.Label24.Tag = "tag_Celular"
        Me.Label24.Text = "Celular"
        '
        'txt_Celular
        '
        Me.txt_Celular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Celular.Location = New System.Drawing.Point(163, 3)
        Me.txt_Celular.MaxLength = 9
        Me.txt_Celular.Name = "txt_Celular"
        Me.txt_Celular.Size = New System.Drawing.Size(85, 21)
        Me.txt_Celular.TabIndex = 17
        Me.txt_Celular.Tag = "tag_Celular"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(122, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(25, 13)
        Me.Label25.TabIndex = 58
        Me.Label25.Tag = "tag_Fax"
        Me.Label25.Text = "Fax"
        '
        'txt_Fax
        '
        Me.txt_Fax.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fax.Location = New System.Drawing.Point(163, 3)
        Me.txt_Fax.MaxLength = 8
        Me.txt_Fax.Name = "txt_Fax"
        Me.txt_Fax.Size = New System.Drawing.Size(85, 21)
        Me.txt_Fax.TabIndex = 16
        Me.txt_Fax.Tag = "tag_Fax"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(98, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(49, 13)
        Me.Label26.TabIndex = 56
        Me.Label26.Tag = "tag_Telefone"
        Me.Label26.Text = "Telefone"
        '
        'txt_Telefone
        '
        Me.txt_Telefone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Telefone.Location = New System.Drawing.Point(163, 3)
        Me.txt_Telefone.MaxLength = 11
        Me.txt_Telefone.Name = "txt_Telefone"
        Me.txt_Telefone.Size = New System.Drawing.Size(85, 21)
        Me.txt_Telefone.TabIndex = 15
        Me.txt_Telefone.Tag = "tag_Telefone"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(119, 6)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(28, 13)
        Me.Label27.TabIndex = 54
        Me.Label27.Tag = "tag_DDD"
        Me.Label27.Text = "DDD"
        '
        'txt_DDD
        '
        Me.txt_DDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DDD.Location = New System.Drawing.Point(163, 3)
        Me.txt_DDD.MaxLength = 3
        Me.txt_DDD.Name = "txt_DDD"
        Me.txt_DDD.Size = New System.Drawing.Size(42, 21)
        Me.txt_DDD.TabIndex = 14
        Me.txt_DDD.Tag = "tag_DDD"
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
        Me.lbl_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade.Location = New System.Drawing.Point(250, 7)
        Me.lbl_Cidade.Name = "lbl_Cidade"
        Me.lbl_Cidade.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade.TabIndex = 10
        Me.lbl_Cidade.Text = "CIDADE"
        '
        'btn_Cidade
        '
        Me.btn_Cidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade.Location = New System.Drawing.Point(223, 2)
        Me.btn_Cidade.Name = "btn_Cidade"
        Me.btn_Cidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade.TabIndex = 7
        Me.btn_Cidade.TabStop = False
        Me.btn_Cidade.Text = "..."
        Me.btn_Cidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(102, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(45, 13)
        Me.Label35.TabIndex = 98
        Me.Label35.Text = "Cidade"
        '
        'txt_Cidade
        '
        Me.txt_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade.Location = New System.Drawing.Point(163, 3)
        Me.txt_Cidade.Name = "txt_Cidade"
        Me.txt_Cidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade.TabIndex = 6
        Me.txt_Cidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_PessoaFisica
        '
        Me.gb_PessoaFisica.Controls.Add(Me.txt_NrRegistro)
        Me.gb_PessoaFisica.Controls.Add(Me.Label29)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_DtValidade_MOPP)
        Me.gb_PessoaFisica.Controls.Add(Me.Label4)
        Me.gb_PessoaFisica.Controls.Add(Me.Label21)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_RG_UF)
        Me.gb_PessoaFisica.Controls.Add(Me.Label115)
        Me.gb_PessoaFisica.Controls.Add(Me.Label2)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_DtValidade_CNH)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_RG_Orgao_Expedidor)
        Me.gb_PessoaFisica.Controls.Add(Me.Label8)
        Me.gb_PessoaFisica.Controls.Add(Me.Label28)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_NrCNH)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_NrMOPP)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_RG)
        Me.gb_PessoaFisica.Controls.Add(Me.Label9)
        Me.gb_PessoaFisica.Controls.Add(Me.Label38)
        Me.gb_PessoaFisica.Controls.Add(Me.Label20)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Profissao)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Categoria_CNH)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_DtAniversario)
        Me.gb_PessoaFisica.Controls.Add(Me.Label39)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Naturalidade)
        Me.gb_PessoaFisica.Controls.Add(Me.Label30)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Escolaridade)
        Me.gb_PessoaFisica.Controls.Add(Me.Label31)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_EmpresaTrabalho)
        Me.gb_PessoaFisica.Controls.Add(Me.Label32)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Conjuge)
        Me.gb_PessoaFisica.Controls.Add(Me.Label33)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Mae)
        Me.gb_PessoaFisica.Controls.Add(Me.Label34)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Pai)
        Me.gb_PessoaFisica.Controls.Add(Me.Label18)
        Me.gb_PessoaFisica.Location = New System.Drawing.Point(3, 12)
        Me.gb_PessoaFisica.Name = "gb_PessoaFisica"
        Me.gb_PessoaFisica.Size = New System.Drawing.Size(889, 457)
        Me.gb_PessoaFisica.TabIndex = 0
        Me.gb_PessoaFisica.TabStop = False
        Me.gb_PessoaFisica.Tag = "tag_Pessoa_Fisica"
        Me.gb_PessoaFisica.Text = " Pessoa Física "
        '
        'txt_NrRegistro
        '
        Me.txt_NrRegistro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrRegistro.Location = New System.Drawing.Point(155, 241)
        Me.txt_NrRegistro.MaxLength = 50
        Me.txt_NrRegistro.Name = "txt_NrRegistro"
        Me.txt_NrRegistro.Size = New System.Drawing.Size(158, 21)
        Me.txt_NrRegistro.TabIndex = 11
        Me.txt_NrRegistro.Tag = "tag_NrRegistro"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(7, 244)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(131, 13)
        Me.Label29.TabIndex = 278
        Me.Label29.Tag = "tag_NrRegistro"
        Me.Label29.Text = "Número Folha de Registro"
        '
        'txt_DtValidade_MOPP
        '
        Me.txt_DtValidade_MOPP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtValidade_MOPP.Location = New System.Drawing.Point(154, 363)
        Me.txt_DtValidade_MOPP.MaxLength = 10
        Me.txt_DtValidade_MOPP.Name = "txt_DtValidade_MOPP"
        Me.txt_DtValidade_MOPP.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtValidade_MOPP.TabIndex = 16
        Me.txt_DtValidade_MOPP.Tag = "tag_DtValidade_MOPP"
        Me.txt_DtValidade_MOPP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(428, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 106
        Me.Label4.Tag = "tag_UF"
        Me.Label4.Text = "UF"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(48, 318)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(89, 13)
        Me.Label21.TabIndex = 276
        Me.Label21.Tag = "tag_DtValidade_CNH"
        Me.Label21.Text = "Dt. Validade CNH"
        '
        'txt_RG_UF
        '
        Me.txt_RG_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RG_UF.Location = New System.Drawing.Point(454, 45)
        Me.txt_RG_UF.MaxLength = 2
        Me.txt_RG_UF.Name = "txt_RG_UF"
        Me.txt_RG_UF.Size = New System.Drawing.Size(35, 21)
        Me.txt_RG_UF.TabIndex = 3
        Me.txt_RG_UF.Tag = "tag_UF"
        Me.txt_RG_UF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label115.Location = New System.Drawing.Point(41, 367)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(96, 13)
        Me.Label115.TabIndex = 268
        Me.Label115.Tag = "tag_DtValidade_MOPP"
        Me.Label115.Text = "Dt. Validade MOPP"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(244, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 104
        Me.Label2.Tag = "tag_RG_Orgao_Expedidor"
        Me.Label2.Text = "Órgão Expedidor"
        '
        'txt_DtValidade_CNH
        '
        Me.txt_DtValidade_CNH.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtValidade_CNH.Location = New System.Drawing.Point(154, 314)
        Me.txt_DtValidade_CNH.MaxLength = 10
        Me.txt_DtValidade_CNH.Name = "txt_DtValidade_CNH"
        Me.txt_DtValidade_CNH.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtValidade_CNH.TabIndex = 14
        Me.txt_DtValidade_CNH.Tag = "tag_DtValidade_CNH"
        Me.txt_DtValidade_CNH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_RG_Orgao_Expedidor
        '
        Me.txt_RG_Orgao_Expedidor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RG_Orgao_Expedidor.Location = New System.Drawing.Point(338, 45)
        Me.txt_RG_Orgao_Expedidor.MaxLength = 50
        Me.txt_RG_Orgao_Expedidor.Name = "txt_RG_Orgao_Expedidor"
        Me.txt_RG_Orgao_Expedidor.Size = New System.Drawing.Size(85, 21)
        Me.txt_RG_Orgao_Expedidor.TabIndex = 2
        Me.txt_RG_Orgao_Expedidor.Tag = "tag_RG_Orgao_Expedidor"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(62, 342)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 13)
        Me.Label8.TabIndex = 270
        Me.Label8.Tag = "tag_NrMOPP"
        Me.Label8.Text = "Número MOPP"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(117, 49)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(21, 13)
        Me.Label28.TabIndex = 102
        Me.Label28.Tag = "tag_RG"
        Me.Label28.Text = "RG"
        '
        'txt_NrCNH
        '
        Me.txt_NrCNH.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCNH.Location = New System.Drawing.Point(154, 266)
        Me.txt_NrCNH.MaxLength = 50
        Me.txt_NrCNH.Name = "txt_NrCNH"
        Me.txt_NrCNH.Size = New System.Drawing.Size(158, 21)
        Me.txt_NrCNH.TabIndex = 12
        Me.txt_NrCNH.Tag = "tag_NrCNH"
        '
        'txt_NrMOPP
        '
        Me.txt_NrMOPP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrMOPP.Location = New System.Drawing.Point(154, 339)
        Me.txt_NrMOPP.MaxLength = 50
        Me.txt_NrMOPP.Name = "txt_NrMOPP"
        Me.txt_NrMOPP.Size = New System.Drawing.Size(158, 21)
        Me.txt_NrMOPP.TabIndex = 15
        Me.txt_NrMOPP.Tag = "tag_NrMOPP"
        '
        'txt_RG
        '
        Me.txt_RG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RG.Location = New System.Drawing.Point(155, 45)
        Me.txt_RG.Name = "txt_RG"
        Me.txt_RG.Size = New System.Drawing.Size(85, 21)
        Me.txt_RG.TabIndex = 1
        Me.txt_RG.Tag = "tag_RG"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(69, 269)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 13)
        Me.Label9.TabIndex = 274
        Me.Label9.Tag = "tag_NrCNH"
        Me.Label9.Text = "Número CNH"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(87, 219)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(51, 13)
        Me.Label38.TabIndex = 100
        Me.Label38.Tag = "tag_Profissao"
        Me.Label38.Text = "Profissão"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(59, 293)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(78, 13)
        Me.Label20.TabIndex = 273
        Me.Label20.Tag = "tag_Categoria_CNH"
        Me.Label20.Text = "Categoria CNH"
        '
        'txt_Profissao
        '
        Me.txt_Profissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Profissao.Location = New System.Drawing.Point(155, 216)
        Me.txt_Profissao.Name = "txt_Profissao"
        Me.txt_Profissao.Size = New System.Drawing.Size(335, 21)
        Me.txt_Profissao.TabIndex = 10
        Me.txt_Profissao.Tag = "tag_Profissao"
        '
        'txt_Categoria_CNH
        '
        Me.txt_Categoria_CNH.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Categoria_CNH.Location = New System.Drawing.Point(154, 290)
        Me.txt_Categoria_CNH.MaxLength = 3
        Me.txt_Categoria_CNH.Name = "txt_Categoria_CNH"
        Me.txt_Categoria_CNH.Size = New System.Drawing.Size(60, 21)
        Me.txt_Categoria_CNH.TabIndex = 13
        Me.txt_Categoria_CNH.Tag = "tag_Categoria_CNH"
        '
        'txt_DtAniversario
        '
        Me.txt_DtAniversario.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txt_DtAniversario.Location = New System.Drawing.Point(155, 20)
        Me.txt_DtAniversario.Name = "txt_DtAniversario"
        Me.txt_DtAniversario.Size = New System.Drawing.Size(100, 21)
        Me.txt_DtAniversario.TabIndex = 0
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(70, 194)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(68, 13)
        Me.Label39.TabIndex = 98
        Me.Label39.Tag = "tag_Naturalidade"
        Me.Label39.Text = "Naturalidade"
        '
        'txt_Naturalidade
        '
        Me.txt_Naturalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Naturalidade.Location = New System.Drawing.Point(155, 191)
        Me.txt_Naturalidade.Name = "txt_Naturalidade"
        Me.txt_Naturalidade.Size = New System.Drawing.Size(335, 21)
        Me.txt_Naturalidade.TabIndex = 9
        Me.txt_Naturalidade.Tag = "tag_Naturalidade"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(71, 170)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(67, 13)
        Me.Label30.TabIndex = 97
        Me.Label30.Tag = "tag_Escolaridade"
        Me.Label30.Text = "Escolaridade"
        '
        'txt_Escolaridade
        '
        Me.txt_Escolaridade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Escolaridade.Location = New System.Drawing.Point(155, 167)
        Me.txt_Escolaridade.Name = "txt_Escolaridade"
        Me.txt_Escolaridade.Size = New System.Drawing.Size(335, 21)
        Me.txt_Escolaridade.TabIndex = 8
        Me.txt_Escolaridade.Tag = "tag_Escolaridade"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(45, 146)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(93, 13)
        Me.Label31.TabIndex = 96
        Me.Label31.Tag = "tag_EmpresaTrabalho"
        Me.Label31.Text = "Empresa Trabalho"
        '
        'txt_EmpresaTrabalho
        '
        Me.txt_EmpresaTrabalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EmpresaTrabalho.Location = New System.Drawing.Point(155, 143)
        Me.txt_EmpresaTrabalho.Name = "txt_EmpresaTrabalho"
        Me.txt_EmpresaTrabalho.Size = New System.Drawing.Size(335, 21)
        Me.txt_EmpresaTrabalho.TabIndex = 7
        Me.txt_EmpresaTrabalho.Tag = "tag_EmpresaTrabalho"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(91, 122)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(47, 13)
        Me.Label32.TabIndex = 95
        Me.Label32.Tag = "tag_Conjuge"
        Me.Label32.Text = "Conjuge"
        '
        'txt_Conjuge
        '
        Me.txt_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conjuge.Location = New System.Drawing.Point(155, 119)
        Me.txt_Conjuge.Name = "txt_Conjuge"
        Me.txt_Conjuge.Size = New System.Drawing.Size(335, 21)
        Me.txt_Conjuge.TabIndex = 6
        Me.txt_Conjuge.Tag = "tag_Conjuge"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(111, 98)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(27, 13)
        Me.Label33.TabIndex = 94
        Me.Label33.Tag = "tag_MAE"
        Me.Label33.Text = "Mãe"
        '
        'txt_Mae
        '
        Me.txt_Mae.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Mae.Location = New System.Drawing.Point(155, 95)
        Me.txt_Mae.Name = "txt_Mae"
        Me.txt_Mae.Size = New System.Drawing.Size(335, 21)
        Me.txt_Mae.TabIndex = 5
        Me.txt_Mae.Tag = "tag_MAE"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(117, 74)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(21, 13)
        Me.Label34.TabIndex = 93
        Me.Label34.Tag = "tag_Pai"
        Me.Label34.Text = "Pai"
        '
        'txt_Pai
        '
        Me.txt_Pai.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pai.Location = New System.Drawing.Point(155, 71)
        Me.txt_Pai.Name = "txt_Pai"
        Me.txt_Pai.Size = New System.Drawing.Size(335, 21)
        Me.txt_Pai.TabIndex = 4
        Me.txt_Pai.Tag = "tag_Pai"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(54, 23)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 13)
        Me.Label18.TabIndex = 92
        Me.Label18.Text = "Dt. Nascimento"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(250, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 107
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(223, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 21
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(115, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 13)
        Me.Label11.TabIndex = 106
        Me.Label11.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(163, 3)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 20
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrCRC
        '
        Me.txt_NrCRC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCRC.Location = New System.Drawing.Point(163, 3)
        Me.txt_NrCRC.MaxLength = 20
        Me.txt_NrCRC.Name = "txt_NrCRC"
        Me.txt_NrCRC.Size = New System.Drawing.Size(158, 21)
        Me.txt_NrCRC.TabIndex = 24
        Me.txt_NrCRC.Tag = "tag_NrCrea"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(76, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 13)
        Me.Label5.TabIndex = 266
        Me.Label5.Tag = "tag_NrCRC"
        Me.Label5.Text = "Registro CRC"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label124.Location = New System.Drawing.Point(108, 125)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(37, 13)
        Me.Label124.TabIndex = 264
        Me.Label124.Text = "Ativo"
        '
        'cmb_Ativo
        '
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(161, 120)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 26
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(161, 25)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(227, 29)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'txt_NrMatricula
        '
        Me.txt_NrMatricula.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrMatricula.Location = New System.Drawing.Point(163, 3)
        Me.txt_NrMatricula.MaxLength = 9
        Me.txt_NrMatricula.Name = "txt_NrMatricula"
        Me.txt_NrMatricula.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrMatricula.TabIndex = 22
        Me.txt_NrMatricula.Tag = "tag_NrMatricula"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(97, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(50, 13)
        Me.Label19.TabIndex = 110
        Me.Label19.Tag = "tag_NrMatricula"
        Me.Label19.Text = "Matrícula"
        '
        'txt_NrCrea
        '
        Me.txt_NrCrea.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCrea.Location = New System.Drawing.Point(163, 3)
        Me.txt_NrCrea.MaxLength = 20
        Me.txt_NrCrea.Name = "txt_NrCrea"
        Me.txt_NrCrea.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrCrea.TabIndex = 23
        Me.txt_NrCrea.Tag = "tag_NrCrea"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(113, 6)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(34, 13)
        Me.Label37.TabIndex = 111
        Me.Label37.Tag = "tag_NrCrea"
        Me.Label37.Text = "CREA"
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Cabecalho.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_NrCNPJ)
        Me.pnl_Cabecalho.Controls.Add(Me.Label7)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Fantasia)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Codigo)
        Me.pnl_Cabecalho.Controls.Add(Me.Label6)
        Me.pnl_Cabecalho.Controls.Add(Me.Label124)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Cod)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Ativo)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1752, 145)
        Me.pnl_Cabecalho.TabIndex = 1
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1748, 22)
        Me.stb_Usuarios.TabIndex = 1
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
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.pnl_PessoaFisica)
        Me.pnl_Principal.Controls.Add(Me.pnl_BloquearNfVenda)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.pnl_ComissaoEntregaNf)
        Me.pnl_Principal.Controls.Add(Me.pnl_CRC)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.pnl_Crea)
        Me.pnl_Principal.Controls.Add(Me.pnl_Matricula)
        Me.pnl_Principal.Controls.Add(Me.pnl_Gerente)
        Me.pnl_Principal.Controls.Add(Me.pnl_Departamento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Expediente)
        Me.pnl_Principal.Controls.Add(Me.pnl_HoraExpediente)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel7)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.lay_Produto)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 170)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1752, 703)
        Me.pnl_Principal.TabIndex = 5
        '
        'pnl_PessoaFisica
        '
        Me.pnl_PessoaFisica.Controls.Add(Me.gb_PessoaFisica)
        Me.pnl_PessoaFisica.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_PessoaFisica.Location = New System.Drawing.Point(0, 678)
        Me.pnl_PessoaFisica.Name = "pnl_PessoaFisica"
        Me.pnl_PessoaFisica.Size = New System.Drawing.Size(1735, 401)
        Me.pnl_PessoaFisica.TabIndex = 21
        Me.pnl_PessoaFisica.Tag = "tag_Pessoa_Fisica"
        '
        'pnl_BloquearNfVenda
        '
        Me.pnl_BloquearNfVenda.Controls.Add(Me.cmbBloquearNFVenda)
        Me.pnl_BloquearNfVenda.Controls.Add(Me.Label159)
        Me.pnl_BloquearNfVenda.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_BloquearNfVenda.Location = New System.Drawing.Point(0, 654)
        Me.pnl_BloquearNfVenda.Name = "pnl_BloquearNfVenda"
        Me.pnl_BloquearNfVenda.Size = New System.Drawing.Size(1735, 24)
        Me.pnl_BloquearNfVenda.TabIndex = 310
        Me.pnl_BloquearNfVenda.Tag = "tag_BloquearNfVenda"
        '
        'cmbBloquearNFVenda
        '
        Me.cmbBloquearNFVenda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBloquearNFVenda.FormattingEnabled = True
        Me.cmbBloquearNFVenda.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbBloquearNFVenda.Location = New System.Drawing.Point(164, 1)
        Me.cmbBloquearNFVenda.Name = "cmbBloquearNFVenda"
        Me.cmbBloquearNFVenda.Size = New System.Drawing.Size(60, 21)
        Me.cmbBloquearNFVenda.TabIndex = 280
        Me.cmbBloquearNFVenda.Tag = ""
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(49, 6)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(98, 13)
        Me.Label159.TabIndex = 279
        Me.Label159.Text = "Bloquear NF Venda"
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.txt_Filiais)
        Me.pnl_Filial.Controls.Add(Me.Label148)
        Me.pnl_Filial.Controls.Add(Me.Label149)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 630)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(1735, 24)
        Me.pnl_Filial.TabIndex = 20
        Me.pnl_Filial.Tag = "tag_Filiais"
        '
        'txt_Filiais
        '
        Me.txt_Filiais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filiais.Location = New System.Drawing.Point(163, 3)
        Me.txt_Filiais.Name = "txt_Filiais"
        Me.txt_Filiais.Size = New System.Drawing.Size(135, 21)
        Me.txt_Filiais.TabIndex = 26
        Me.txt_Filiais.Tag = "tag_Filiais"
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label148.Location = New System.Drawing.Point(62, 7)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(84, 13)
        Me.Label148.TabIndex = 309
        Me.Label148.Tag = "tag_Filiais"
        Me.Label148.Text = "Filiais Permitidas"
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label149.Location = New System.Drawing.Point(300, 7)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(579, 13)
        Me.Label149.TabIndex = 308
        Me.Label149.Tag = "tag_Filiais"
        Me.Label149.Text = "Exemplo: Informar o Código da Filial Permitida. Para Permitir mais Filiais Utiliz" & _
    "ar (Código separado por ;). Exemplo: 1;2;3"
        '
        'pnl_ComissaoEntregaNf
        '
        Me.pnl_ComissaoEntregaNf.Controls.Add(Me.txt_VlComissao_Entrega_NF)
        Me.pnl_ComissaoEntregaNf.Controls.Add(Me.Label134)
        Me.pnl_ComissaoEntregaNf.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_ComissaoEntregaNf.Location = New System.Drawing.Point(0, 606)
        Me.pnl_ComissaoEntregaNf.Name = "pnl_ComissaoEntregaNf"
        Me.pnl_ComissaoEntregaNf.Size = New System.Drawing.Size(1735, 24)
        Me.pnl_ComissaoEntregaNf.TabIndex = 19
        Me.pnl_ComissaoEntregaNf.Tag = "tag_VlComissao_Entrega_NF"
        '
        'txt_VlComissao_Entrega_NF
        '
        Me.txt_VlComissao_Entrega_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlComissao_Entrega_NF.Location = New System.Drawing.Point(163, 3)
        Me.txt_VlComissao_Entrega_NF.Name = "txt_VlComissao_Entrega_NF"
        Me.txt_VlComissao_Entrega_NF.Size = New System.Drawing.Size(83, 21)
        Me.txt_VlComissao_Entrega_NF.TabIndex = 25
        Me.txt_VlComissao_Entrega_NF.Tag = "tag_VlComissao_Entrega_NF"
        Me.txt_VlComissao_Entrega_NF.Text = "0,00"
        Me.txt_VlComissao_Entrega_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label134.Location = New System.Drawing.Point(11, 5)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(136, 13)
        Me.Label134.TabIndex = 268
        Me.Label134.Tag = "tag_VlComissao_Entrega_NF"
        Me.Label134.Text = "Valor Comissão Entrega NF"
        '
        'pnl_CRC
        '
        Me.pnl_CRC.Controls.Add(Me.txt_NrCRC)
        Me.pnl_CRC.Controls.Add(Me.Label5)
        Me.pnl_CRC.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_CRC.Location = New System.Drawing.Point(0, 582)
        Me.pnl_CRC.Name = "pnl_CRC"
        Me.pnl_CRC.Size = New System.Drawing.Size(1735, 24)
        Me.pnl_CRC.TabIndex = 18
        Me.pnl_CRC.Tag = "tag_CRC"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txtCadastroProfissionalCidasc)
        Me.Panel15.Controls.Add(Me.Label43)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 558)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1735, 24)
        Me.Panel15.TabIndex = 112
        Me.Panel15.Tag = "tag_NrCrea"
        '
        'txtCadastroProfissionalCidasc
        '
        Me.txtCadastroProfissionalCidasc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCadastroProfissionalCidasc.Location = New System.Drawing.Point(163, 3)
        Me.txtCadastroProfissionalCidasc.MaxLength = 5
        Me.txtCadastroProfissionalCidasc.Name = "txtCadastroProfissionalCidasc"
        Me.txtCadastroProfissionalCidasc.Size = New System.Drawing.Size(60, 21)
        Me.txtCadastroProfissionalCidasc.TabIndex = 23
        Me.txtCadastroProfissionalCidasc.Tag = "tag_NrCrea"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(0, 6)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(149, 13)
        Me.Label43.TabIndex = 111
        Me.Label43.Tag = "tag_NrCrea"
        Me.Label43.Text = "Cadastro Profissional CIDASC"
        '
        'pnl_Crea
        '
        Me.pnl_Crea.Controls.Add(Me.txt_NrCrea)
        Me.pnl_Crea.Controls.Add(Me.Label37)
        Me.pnl_Crea.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Crea.Location = New System.Drawing.Point(0, 534)
        Me.pnl_Crea.Name = "pnl_Crea"
        Me.pnl_Crea.Size = New System.Drawing.Size(1735, 24)
        Me.pnl_Crea.TabIndex = 17
        Me.pnl_Crea.Tag = "tag_NrCrea"
        '
        'pnl_Matricula
        '
        Me.pnl_Matricula.Controls.Add(Me.txt_NrMatricula)
        Me.pnl_Matricula.Controls.Add(Me.Label19)
        Me.pnl_Matricula.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Matricula.Location = New System.Drawing.Point(0, 510)
        Me.pnl_Matricula.Name = "pnl_Matricula"
        Me.pnl_Matricula.Size = New System.Drawing.Size(1735, 24)
        Me.pnl_Matricula.TabIndex = 16
        Me.pnl_Matricula.Tag = "tag_NrMatricula"
        '
        'pnl_Gerente
        '
        Me.pnl_Gerente.Controls.Add(Me.Label41)
        Me.pnl_Gerente.Controls.Add(Me.txtGerente)
        Me.pnl_Gerente.Controls.Add(Me.lbl_Gerente)
        Me.pnl_Gerente.Controls.Add(Me.btnGerente)
        Me.pnl_Gerente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Gerente.Location = New System.Drawing.Point(0, 485)
        Me.pnl_Gerente.Name = "pnl_Gerente"
        Me.pnl_Gerente.Size = New System.Drawing.Size(1735, 25)
        Me.pnl_Gerente.TabIndex = 281
        Me.pnl_Gerente.Tag = ""
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(101, 7)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(46, 13)
        Me.Label41.TabIndex = 177
        Me.Label41.Tag = "tag_Gerente"
        Me.Label41.Text = "Gerente"
        '
        'txtGerente
        '
        Me.txtGerente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGerente.Location = New System.Drawing.Point(163, 3)
        Me.txtGerente.Name = "txtGerente"
        Me.txtGerente.Size = New System.Drawing.Size(60, 21)
        Me.txtGerente.TabIndex = 5
        Me.txtGerente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Gerente
        '
        Me.lbl_Gerente.AutoSize = True
        Me.lbl_Gerente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Gerente.Location = New System.Drawing.Point(249, 7)
        Me.lbl_Gerente.Name = "lbl_Gerente"
        Me.lbl_Gerente.Size = New System.Drawing.Size(53, 13)
        Me.lbl_Gerente.TabIndex = 176
        Me.lbl_Gerente.Text = "Gerente"
        '
        'btnGerente
        '
        Me.btnGerente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGerente.Location = New System.Drawing.Point(223, 2)
        Me.btnGerente.Name = "btnGerente"
        Me.btnGerente.Size = New System.Drawing.Size(25, 23)
        Me.btnGerente.TabIndex = 6
        Me.btnGerente.TabStop = False
        Me.btnGerente.Text = "..."
        Me.btnGerente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGerente.UseVisualStyleBackColor = True
        '
        'pnl_Departamento
        '
        Me.pnl_Departamento.Controls.Add(Me.ehtDepartamento)
        Me.pnl_Departamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Departamento.Location = New System.Drawing.Point(0, 461)
        Me.pnl_Departamento.Name = "pnl_Departamento"
        Me.pnl_Departamento.Size = New System.Drawing.Size(1735, 24)
        Me.pnl_Departamento.TabIndex = 282
        Me.pnl_Departamento.Tag = "tag_Departamento"
        '
        'ehtDepartamento
        '
        Me.ehtDepartamento.BackColorTransparent = True
        Me.ehtDepartamento.Location = New System.Drawing.Point(74, 2)
        Me.ehtDepartamento.Name = "ehtDepartamento"
        Me.ehtDepartamento.Size = New System.Drawing.Size(1455, 21)
        Me.ehtDepartamento.TabIndex = 23
        Me.ehtDepartamento.TabStop = False
        Me.ehtDepartamento.Text = "ElementHost1"
        Me.ehtDepartamento.Child = Me.UcPesquisaDepartamento1
        '
        'pnl_Expediente
        '
        Me.pnl_Expediente.Controls.Add(Me.lbl_descricao)
        Me.pnl_Expediente.Controls.Add(Me.btn_Expediente)
        Me.pnl_Expediente.Controls.Add(Me.txt_Expediente)
        Me.pnl_Expediente.Controls.Add(Me.Label42)
        Me.pnl_Expediente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Expediente.Location = New System.Drawing.Point(0, 436)
        Me.pnl_Expediente.Name = "pnl_Expediente"
        Me.pnl_Expediente.Size = New System.Drawing.Size(1735, 25)
        Me.pnl_Expediente.TabIndex = 269
        Me.pnl_Expediente.Tag = "tag_Expediente"
        '
        'lbl_descricao
        '
        Me.lbl_descricao.AutoSize = True
        Me.lbl_descricao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_descricao.Location = New System.Drawing.Point(250, 6)
        Me.lbl_descricao.Name = "lbl_descricao"
        Me.lbl_descricao.Size = New System.Drawing.Size(62, 13)
        Me.lbl_descricao.TabIndex = 269
        Me.lbl_descricao.Text = "Descrição"
        '
        'btn_Expediente
        '
        Me.btn_Expediente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Expediente.Location = New System.Drawing.Point(223, 2)
        Me.btn_Expediente.Name = "btn_Expediente"
        Me.btn_Expediente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Expediente.TabIndex = 108
        Me.btn_Expediente.TabStop = False
        Me.btn_Expediente.Text = "..."
        Me.btn_Expediente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Expediente.UseVisualStyleBackColor = True
        '
        'txt_Expediente
        '
        Me.txt_Expediente.Location = New System.Drawing.Point(163, 3)
        Me.txt_Expediente.Name = "txt_Expediente"
        Me.txt_Expediente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Expediente.TabIndex = 61
        Me.txt_Expediente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(86, 7)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(61, 13)
        Me.Label42.TabIndex = 268
        Me.Label42.Tag = "tag_Expediente"
        Me.Label42.Text = "Expediente"
        '
        'pnl_HoraExpediente
        '
        Me.pnl_HoraExpediente.Controls.Add(Me.txthoraExpediente)
        Me.pnl_HoraExpediente.Controls.Add(Me.Label40)
        Me.pnl_HoraExpediente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_HoraExpediente.Location = New System.Drawing.Point(0, 411)
        Me.pnl_HoraExpediente.Name = "pnl_HoraExpediente"
        Me.pnl_HoraExpediente.Size = New System.Drawing.Size(1735, 25)
        Me.pnl_HoraExpediente.TabIndex = 24
        Me.pnl_HoraExpediente.Tag = "tag_VlComissao_Entrega_NF"
        '
        'txthoraExpediente
        '
        Me.txthoraExpediente.Location = New System.Drawing.Point(163, 3)
        Me.txthoraExpediente.Name = "txthoraExpediente"
        Me.txthoraExpediente.Size = New System.Drawing.Size(60, 21)
        Me.txthoraExpediente.TabIndex = 61
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(58, 7)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(92, 13)
        Me.Label40.TabIndex = 268
        Me.Label40.Tag = "tag_Expediente"
        Me.Label40.Text = "Horas Expediente"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txt_Filial)
        Me.Panel14.Controls.Add(Me.Label11)
        Me.Panel14.Controls.Add(Me.btn_Filial)
        Me.Panel14.Controls.Add(Me.lbl_Filial)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 385)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1735, 26)
        Me.Panel14.TabIndex = 15
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txt_Email)
        Me.Panel13.Controls.Add(Me.Label22)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 361)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1735, 24)
        Me.Panel13.TabIndex = 14
        Me.Panel13.Tag = "tag_Email"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txt_Site)
        Me.Panel12.Controls.Add(Me.Label23)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 337)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1735, 24)
        Me.Panel12.TabIndex = 13
        Me.Panel12.Tag = "tag_Site"
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.btn_Operadora_Celular)
        Me.Panel21.Controls.Add(Me.lbl_Operadora_Celular)
        Me.Panel21.Controls.Add(Me.txt_Operadora_Celular)
        Me.Panel21.Controls.Add(Me.Label156)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 313)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1735, 24)
        Me.Panel21.TabIndex = 12
        Me.Panel21.Tag = "tag_Celular"
        '
        'btn_Operadora_Celular
        '
        Me.btn_Operadora_Celular.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Operadora_Celular.Location = New System.Drawing.Point(205, 2)
        Me.btn_Operadora_Celular.Name = "btn_Operadora_Celular"
        Me.btn_Operadora_Celular.Size = New System.Drawing.Size(25, 23)
        Me.btn_Operadora_Celular.TabIndex = 167
        Me.btn_Operadora_Celular.TabStop = False
        Me.btn_Operadora_Celular.Tag = "tag_Operadora_Celular"
        Me.btn_Operadora_Celular.Text = "..."
        Me.btn_Operadora_Celular.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Operadora_Celular.UseVisualStyleBackColor = True
        '
        'lbl_Operadora_Celular
        '
        Me.lbl_Operadora_Celular.AutoSize = True
        Me.lbl_Operadora_Celular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Operadora_Celular.Location = New System.Drawing.Point(232, 7)
        Me.lbl_Operadora_Celular.Name = "lbl_Operadora_Celular"
        Me.lbl_Operadora_Celular.Size = New System.Drawing.Size(128, 13)
        Me.lbl_Operadora_Celular.TabIndex = 168
        Me.lbl_Operadora_Celular.Text = "OPERADORA CELULAR"
        '
        'txt_Operadora_Celular
        '
        Me.txt_Operadora_Celular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Operadora_Celular.Location = New System.Drawing.Point(163, 3)
        Me.txt_Operadora_Celular.MaxLength = 9
        Me.txt_Operadora_Celular.Name = "txt_Operadora_Celular"
        Me.txt_Operadora_Celular.Size = New System.Drawing.Size(42, 21)
        Me.txt_Operadora_Celular.TabIndex = 33
        Me.txt_Operadora_Celular.Tag = "tag_Operadora_Celular"
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label156.Location = New System.Drawing.Point(52, 6)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(95, 13)
        Me.Label156.TabIndex = 60
        Me.Label156.Tag = "tag_Operadora_Celular"
        Me.Label156.Text = "Operadora Celular"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txt_Celular)
        Me.Panel11.Controls.Add(Me.Label24)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 289)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1735, 24)
        Me.Panel11.TabIndex = 11
        Me.Panel11.Tag = "tag_Celular"
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.txt_DDD_Celular)
        Me.Panel20.Controls.Add(Me.Label36)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 264)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1735, 25)
        Me.Panel20.TabIndex = 20
        Me.Panel20.Tag = "tag_DDD"
        '
        'txt_DDD_Celular
        '
        Me.txt_DDD_Celular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DDD_Celular.Location = New System.Drawing.Point(163, 2)
        Me.txt_DDD_Celular.MaxLength = 3
        Me.txt_DDD_Celular.Name = "txt_DDD_Celular"
        Me.txt_DDD_Celular.Size = New System.Drawing.Size(42, 21)
        Me.txt_DDD_Celular.TabIndex = 14
        Me.txt_DDD_Celular.Tag = "tag_DDD_CELULAR"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(83, 7)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(64, 13)
        Me.Label36.TabIndex = 54
        Me.Label36.Tag = "tag_DDD_CELULAR"
        Me.Label36.Text = "DDD Celular"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txt_Fax)
        Me.Panel10.Controls.Add(Me.Label25)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 240)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1735, 24)
        Me.Panel10.TabIndex = 10
        Me.Panel10.Tag = "tag_Fax"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txt_Telefone)
        Me.Panel9.Controls.Add(Me.Label26)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 216)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1735, 24)
        Me.Panel9.TabIndex = 9
        Me.Panel9.Tag = "tag_Telefone"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txt_DDD)
        Me.Panel8.Controls.Add(Me.Label27)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 192)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1735, 24)
        Me.Panel8.TabIndex = 8
        Me.Panel8.Tag = "tag_DDD"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txt_Bairro)
        Me.Panel7.Controls.Add(Me.Label12)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 168)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1735, 24)
        Me.Panel7.TabIndex = 7
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txt_Complemento)
        Me.Panel6.Controls.Add(Me.Label13)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 144)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1735, 24)
        Me.Panel6.TabIndex = 6
        Me.Panel6.Tag = "tag_Complemento"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_CxPostal)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 120)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1735, 24)
        Me.Panel5.TabIndex = 5
        Me.Panel5.Tag = "tag_CxPostal"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_Letra)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 96)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1735, 24)
        Me.Panel4.TabIndex = 4
        Me.Panel4.Tag = "tag_Letra"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txt_Numero)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 72)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1735, 24)
        Me.Panel3.TabIndex = 3
        Me.Panel3.Tag = "tag_Numero"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnBuscarCep)
        Me.Panel2.Controls.Add(Me.txt_Endereco)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1735, 24)
        Me.Panel2.TabIndex = 2
        '
        'btnBuscarCep
        '
        Me.btnBuscarCep.Enabled = False
        Me.btnBuscarCep.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarCep.Location = New System.Drawing.Point(695, 2)
        Me.btnBuscarCep.Name = "btnBuscarCep"
        Me.btnBuscarCep.Size = New System.Drawing.Size(76, 23)
        Me.btnBuscarCep.TabIndex = 40
        Me.btnBuscarCep.TabStop = False
        Me.btnBuscarCep.Tag = ""
        Me.btnBuscarCep.Text = "Buscar CEP"
        Me.btnBuscarCep.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_Cidade)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.btn_Cidade)
        Me.Panel1.Controls.Add(Me.lbl_Cidade)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1735, 24)
        Me.Panel1.TabIndex = 1
        '
        'lay_Produto
        '
        Me.lay_Produto.Controls.Add(Me.txt_CEP)
        Me.lay_Produto.Controls.Add(Me.Label10)
        Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Produto.Location = New System.Drawing.Point(0, 0)
        Me.lay_Produto.Name = "lay_Produto"
        Me.lay_Produto.Size = New System.Drawing.Size(1735, 24)
        Me.lay_Produto.TabIndex = 0
        '
        'frm_Funcionario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1752, 873)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Funcionario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "1"
        Me.Text = "Cadastro de Funcionários"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_PessoaFisica.ResumeLayout(False)
        Me.gb_PessoaFisica.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_PessoaFisica.ResumeLayout(False)
        Me.pnl_BloquearNfVenda.ResumeLayout(False)
        Me.pnl_BloquearNfVenda.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_ComissaoEntregaNf.ResumeLayout(False)
        Me.pnl_ComissaoEntregaNf.PerformLayout()
        Me.pnl_CRC.ResumeLayout(False)
        Me.pnl_CRC.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.pnl_Crea.ResumeLayout(False)
        Me.pnl_Crea.PerformLayout()
        Me.pnl_Matricula.ResumeLayout(False)
        Me.pnl_Matricula.PerformLayout()
        Me.pnl_Gerente.ResumeLayout(False)
        Me.pnl_Gerente.PerformLayout()
        Me.pnl_Departamento.ResumeLayout(False)
        Me.pnl_Expediente.ResumeLayout(False)
        Me.pnl_Expediente.PerformLayout()
        Me.pnl_HoraExpediente.ResumeLayout(False)
        Me.pnl_HoraExpediente.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.lay_Produto.ResumeLayout(False)
        Me.lay_Produto.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
