<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Tipo_Atendimento
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Tipo_Atendimento))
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
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Servicos_Autorizados = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Tipo_Atendimento = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmb_Exibir_Detalhamento_Servicos = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Detalhamento_Materia_Prima = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Estoque_Detalhamento_Pecas_Produtos = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Gerar_Ordem_Producao = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Placa = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Forma_Exportar_Orcamentos = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_Atualiza_Custo_Servico_Materia_Prima = New System.Windows.Forms.ComboBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_Forma_Exportar_Faturamento = New System.Windows.Forms.ComboBox()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_Gera_Reparo_Bloco_K = New System.Windows.Forms.ComboBox()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Detalhamento, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(885, 25)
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Servicos_Autorizados})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Servicos_Autorizados
        '
        Me.btn_Servicos_Autorizados.Name = "btn_Servicos_Autorizados"
        Me.btn_Servicos_Autorizados.Size = New System.Drawing.Size(183, 22)
        Me.btn_Servicos_Autorizados.Text = "Serviços Autorizados"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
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
        Me.Label1.Location = New System.Drawing.Point(222, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Tipo_Atendimento
        '
        Me.txt_Tipo_Atendimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Atendimento.Location = New System.Drawing.Point(291, 80)
        Me.txt_Tipo_Atendimento.Name = "txt_Tipo_Atendimento"
        Me.txt_Tipo_Atendimento.Size = New System.Drawing.Size(555, 21)
        Me.txt_Tipo_Atendimento.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(142, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Tipo de Atendimento"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(357, 60)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 3
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(885, 22)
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
        'cmb_Exibir_Detalhamento_Servicos
        '
        Me.cmb_Exibir_Detalhamento_Servicos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Detalhamento_Servicos.FormattingEnabled = True
        Me.cmb_Exibir_Detalhamento_Servicos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Detalhamento_Servicos.Location = New System.Drawing.Point(291, 105)
        Me.cmb_Exibir_Detalhamento_Servicos.Name = "cmb_Exibir_Detalhamento_Servicos"
        Me.cmb_Exibir_Detalhamento_Servicos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Detalhamento_Servicos.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(106, 109)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(161, 13)
        Me.Label17.TabIndex = 95
        Me.Label17.Text = "Exibir Detalhamento de Serviços"
        '
        'cmb_Exibir_Detalhamento_Pecas_Produtos
        '
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos.FormattingEnabled = True
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos.Location = New System.Drawing.Point(291, 129)
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos.Name = "cmb_Exibir_Detalhamento_Pecas_Produtos"
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(65, 133)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(202, 13)
        Me.Label3.TabIndex = 97
        Me.Label3.Text = "Exibir Detalhamento de Peças / Produtos"
        '
        'cmb_Exibir_Detalhamento_Materia_Prima
        '
        Me.cmb_Exibir_Detalhamento_Materia_Prima.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Detalhamento_Materia_Prima.FormattingEnabled = True
        Me.cmb_Exibir_Detalhamento_Materia_Prima.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Detalhamento_Materia_Prima.Location = New System.Drawing.Point(291, 153)
        Me.cmb_Exibir_Detalhamento_Materia_Prima.Name = "cmb_Exibir_Detalhamento_Materia_Prima"
        Me.cmb_Exibir_Detalhamento_Materia_Prima.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Detalhamento_Materia_Prima.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(81, 157)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(186, 13)
        Me.Label4.TabIndex = 99
        Me.Label4.Text = "Exibir Detalhamento de Matéria Prima"
        '
        'cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos
        '
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos.FormattingEnabled = True
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos.Location = New System.Drawing.Point(291, 177)
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos.Name = "cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos"
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(252, 13)
        Me.Label5.TabIndex = 101
        Me.Label5.Text = "Exibir Detalhamento de Peças / Produtos - Serviços"
        '
        'cmb_Validar_Estoque_Detalhamento_Pecas_Produtos
        '
        Me.cmb_Validar_Estoque_Detalhamento_Pecas_Produtos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque_Detalhamento_Pecas_Produtos.FormattingEnabled = True
        Me.cmb_Validar_Estoque_Detalhamento_Pecas_Produtos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Estoque_Detalhamento_Pecas_Produtos.Location = New System.Drawing.Point(291, 201)
        Me.cmb_Validar_Estoque_Detalhamento_Pecas_Produtos.Name = "cmb_Validar_Estoque_Detalhamento_Pecas_Produtos"
        Me.cmb_Validar_Estoque_Detalhamento_Pecas_Produtos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Estoque_Detalhamento_Pecas_Produtos.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 205)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(250, 13)
        Me.Label6.TabIndex = 103
        Me.Label6.Text = "Validar Estoque Detalhamento de Peças / Produtos"
        '
        'cmb_Permitir_Gerar_Ordem_Producao
        '
        Me.cmb_Permitir_Gerar_Ordem_Producao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Gerar_Ordem_Producao.FormattingEnabled = True
        Me.cmb_Permitir_Gerar_Ordem_Producao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Gerar_Ordem_Producao.Location = New System.Drawing.Point(291, 225)
        Me.cmb_Permitir_Gerar_Ordem_Producao.Name = "cmb_Permitir_Gerar_Ordem_Producao"
        Me.cmb_Permitir_Gerar_Ordem_Producao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Gerar_Ordem_Producao.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(111, 229)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(156, 13)
        Me.Label7.TabIndex = 105
        Me.Label7.Text = "Permitir Gerar Ordem Produção"
        '
        'cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras
        '
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras.FormattingEnabled = True
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras.Location = New System.Drawing.Point(291, 249)
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras.Name = "cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras"
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(39, 253)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(228, 13)
        Me.Label8.TabIndex = 107
        Me.Label8.Text = "Permitir Gerar Nota Fiscal Entrada - Outras NF"
        '
        'cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras
        '
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras.FormattingEnabled = True
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras.Location = New System.Drawing.Point(291, 273)
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras.Name = "cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras"
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras.TabIndex = 12
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(27, 277)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(240, 13)
        Me.Label9.TabIndex = 109
        Me.Label9.Text = "Permitir Gerar Nota Fiscal Devolução - Outras NF"
        '
        'cmb_Placa
        '
        Me.cmb_Placa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Placa.FormattingEnabled = True
        Me.cmb_Placa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Placa.Location = New System.Drawing.Point(291, 297)
        Me.cmb_Placa.Name = "cmb_Placa"
        Me.cmb_Placa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Placa.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(126, 301)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(141, 13)
        Me.Label10.TabIndex = 111
        Me.Label10.Text = "Validar Preenchimento Placa"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(99, 325)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(168, 13)
        Me.Label20.TabIndex = 313
        Me.Label20.Tag = "tag_Forma_Exportar_Orcamentos"
        Me.Label20.Text = "Forma Exportar para Orçamentos"
        '
        'cmb_Forma_Exportar_Orcamentos
        '
        Me.cmb_Forma_Exportar_Orcamentos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Forma_Exportar_Orcamentos.FormattingEnabled = True
        Me.cmb_Forma_Exportar_Orcamentos.Items.AddRange(New Object() {"Gerar Tudo (Produtos/Serviços)", "Gerar Somente Produtos", "Gerar Somente Serviços", "Solicitar Gerar Produtos", "Solicitar Gerar Serviços", "Gerar Produtos/Serviço"})
        Me.cmb_Forma_Exportar_Orcamentos.Location = New System.Drawing.Point(291, 321)
        Me.cmb_Forma_Exportar_Orcamentos.Name = "cmb_Forma_Exportar_Orcamentos"
        Me.cmb_Forma_Exportar_Orcamentos.Size = New System.Drawing.Size(294, 21)
        Me.cmb_Forma_Exportar_Orcamentos.TabIndex = 14
        Me.cmb_Forma_Exportar_Orcamentos.Tag = "tag_Forma_Exportar_Orcamentos"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(74, 373)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(193, 13)
        Me.Label16.TabIndex = 317
        Me.Label16.Tag = "tag_Obrigar_Informar_Situacao"
        Me.Label16.Text = "Atualizar Custo Serviço - Matéria Prima"
        '
        'cmb_Atualiza_Custo_Servico_Materia_Prima
        '
        Me.cmb_Atualiza_Custo_Servico_Materia_Prima.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualiza_Custo_Servico_Materia_Prima.FormattingEnabled = True
        Me.cmb_Atualiza_Custo_Servico_Materia_Prima.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualiza_Custo_Servico_Materia_Prima.Location = New System.Drawing.Point(291, 369)
        Me.cmb_Atualiza_Custo_Servico_Materia_Prima.Name = "cmb_Atualiza_Custo_Servico_Materia_Prima"
        Me.cmb_Atualiza_Custo_Servico_Materia_Prima.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualiza_Custo_Servico_Materia_Prima.TabIndex = 16
        Me.cmb_Atualiza_Custo_Servico_Materia_Prima.Tag = "tag_Obrigar_Informar_Situacao"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(291, 56)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(99, 349)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(172, 13)
        Me.Label11.TabIndex = 319
        Me.Label11.Tag = "tag_Forma_Exportar_Faturamento"
        Me.Label11.Text = "Forma Exportar para Faturamento"
        '
        'cmb_Forma_Exportar_Faturamento
        '
        Me.cmb_Forma_Exportar_Faturamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Forma_Exportar_Faturamento.FormattingEnabled = True
        Me.cmb_Forma_Exportar_Faturamento.Items.AddRange(New Object() {"Gerar Peças Produtos/Serviços", "Gerar Peças Produtos/Matéria-Prima", "Gerar Somente Peças Produtos", "Gerar Somente Serviços", "Gerar Somente Matéria-Prima", "Gerar Tudo (Peças Produtos/Serviços/Matéria-Prima)"})
        Me.cmb_Forma_Exportar_Faturamento.Location = New System.Drawing.Point(291, 345)
        Me.cmb_Forma_Exportar_Faturamento.Name = "cmb_Forma_Exportar_Faturamento"
        Me.cmb_Forma_Exportar_Faturamento.Size = New System.Drawing.Size(294, 21)
        Me.cmb_Forma_Exportar_Faturamento.TabIndex = 15
        Me.cmb_Forma_Exportar_Faturamento.Tag = "tag_Forma_Exportar_Faturamento"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label128.Location = New System.Drawing.Point(591, 349)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(264, 13)
        Me.Label128.TabIndex = 416
        Me.Label128.Tag = "tag_Forma_Exportar_Faturamento"
        Me.Label128.Text = "[ VÁLIDO SOMENTE PARA ORDEM DE SERVIÇO ]"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(119, 396)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(148, 13)
        Me.Label12.TabIndex = 418
        Me.Label12.Tag = "tag_Gera_Reparo_Bloco_K"
        Me.Label12.Text = "Gera Registro Reparo Bloco K"
        '
        'cmb_Gera_Reparo_Bloco_K
        '
        Me.cmb_Gera_Reparo_Bloco_K.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gera_Reparo_Bloco_K.FormattingEnabled = True
        Me.cmb_Gera_Reparo_Bloco_K.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gera_Reparo_Bloco_K.Location = New System.Drawing.Point(291, 393)
        Me.cmb_Gera_Reparo_Bloco_K.Name = "cmb_Gera_Reparo_Bloco_K"
        Me.cmb_Gera_Reparo_Bloco_K.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gera_Reparo_Bloco_K.TabIndex = 17
        Me.cmb_Gera_Reparo_Bloco_K.Tag = "tag_Gera_Reparo_Bloco_K"
        '
        'frm_Tipo_Atendimento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(885, 421)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmb_Gera_Reparo_Bloco_K)
        Me.Controls.Add(Me.Label128)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmb_Forma_Exportar_Faturamento)
        Me.Controls.Add(Me.txt_Codigo)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cmb_Atualiza_Custo_Servico_Materia_Prima)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.cmb_Forma_Exportar_Orcamentos)
        Me.Controls.Add(Me.cmb_Placa)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmb_Permitir_Gerar_Ordem_Producao)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmb_Validar_Estoque_Detalhamento_Pecas_Produtos)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_Exibir_Detalhamento_Materia_Prima)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmb_Exibir_Detalhamento_Pecas_Produtos)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmb_Exibir_Detalhamento_Servicos)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_Tipo_Atendimento)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Tipo_Atendimento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Tipo de Atendimento"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Tipo_Atendimento As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmb_Exibir_Detalhamento_Servicos As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmb_Exibir_Detalhamento_Pecas_Produtos As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Exibir_Detalhamento_Materia_Prima As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmb_Validar_Estoque_Detalhamento_Pecas_Produtos As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb_Permitir_Gerar_Ordem_Producao As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmb_Placa As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmb_Forma_Exportar_Orcamentos As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmb_Atualiza_Custo_Servico_Materia_Prima As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Servicos_Autorizados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmb_Forma_Exportar_Faturamento As System.Windows.Forms.ComboBox
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmb_Gera_Reparo_Bloco_K As System.Windows.Forms.ComboBox
End Class
