<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CME_Impostos_Retidos
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_CME_Impostos_Retidos))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.gb_Dados_Adicionais = New System.Windows.Forms.GroupBox()
        Me.txtRegraISS = New System.Windows.Forms.TextBox()
        Me.txtRegraCofins = New System.Windows.Forms.TextBox()
        Me.txtRegraINSS = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnRegraISS = New System.Windows.Forms.Button()
        Me.txtRegraIRRF = New System.Windows.Forms.TextBox()
        Me.txtRegraPIS = New System.Windows.Forms.TextBox()
        Me.txtRegraCSLL = New System.Windows.Forms.TextBox()
        Me.btnRegraCofins = New System.Windows.Forms.Button()
        Me.btnRegraINSS = New System.Windows.Forms.Button()
        Me.btnRegraIRRF = New System.Windows.Forms.Button()
        Me.btnRegraPIS = New System.Windows.Forms.Button()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.btnRegraCsll = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtVariacaoCsll = New System.Windows.Forms.TextBox()
        Me.btnCodigoImpostoRetidoCsll = New System.Windows.Forms.Button()
        Me.txtCodigoImpostoRetidoCsll = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtVariacaoCofins = New System.Windows.Forms.TextBox()
        Me.btnCodigoImpostoRetidoCofins = New System.Windows.Forms.Button()
        Me.txtCodigoImpostoRetidoCofins = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtVariacaoPis = New System.Windows.Forms.TextBox()
        Me.btnCodigoImpostoRetidoPis = New System.Windows.Forms.Button()
        Me.txtCodigoImpostoRetidoPis = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtVariacaoIrrf = New System.Windows.Forms.TextBox()
        Me.btnCodigoImpostoRetidoIrrf = New System.Windows.Forms.Button()
        Me.txtCodigoImpostoRetidoIrrf = New System.Windows.Forms.TextBox()
        Me.cmb_FinalidadeRetencao = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_AlISS_Retido = New System.Windows.Forms.TextBox()
        Me.txt_AlCSLL_Retido = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_AlPis_Retido = New System.Windows.Forms.TextBox()
        Me.txt_AlCofins_Retido = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.txt_AlINSS_Retido = New System.Windows.Forms.TextBox()
        Me.txt_AlIRRF_Retido = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout
        Me.gb_Dados_Adicionais.SuspendLayout
        Me.stb_Usuarios.SuspendLayout
        Me.SuspendLayout
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(768, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"),System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Novo.Visible = false
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"),System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"),System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir.Visible = false
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        Me.separador1.Visible = false
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"),System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.Visible = false
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"),System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"),System.Drawing.Image)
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
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"),System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"),System.Drawing.Image)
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
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"),System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"),System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = true
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(180, 75)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(30, 13)
        Me.lbl_Produto.TabIndex = 5
        Me.lbl_Produto.Text = "CME"
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label6.Location = New System.Drawing.Point(116, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 201
        Me.Label6.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = true
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(180, 55)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 4
        Me.lbl_Cod.Text = "00000"
        '
        'gb_Dados_Adicionais
        '
        Me.gb_Dados_Adicionais.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtRegraISS)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtRegraCofins)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtRegraINSS)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label15)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label14)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label13)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label12)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label11)
        Me.gb_Dados_Adicionais.Controls.Add(Me.btnRegraISS)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtRegraIRRF)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtRegraPIS)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtRegraCSLL)
        Me.gb_Dados_Adicionais.Controls.Add(Me.btnRegraCofins)
        Me.gb_Dados_Adicionais.Controls.Add(Me.btnRegraINSS)
        Me.gb_Dados_Adicionais.Controls.Add(Me.btnRegraIRRF)
        Me.gb_Dados_Adicionais.Controls.Add(Me.btnRegraPIS)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label146)
        Me.gb_Dados_Adicionais.Controls.Add(Me.btnRegraCsll)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label10)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtVariacaoCsll)
        Me.gb_Dados_Adicionais.Controls.Add(Me.btnCodigoImpostoRetidoCsll)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtCodigoImpostoRetidoCsll)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label9)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtVariacaoCofins)
        Me.gb_Dados_Adicionais.Controls.Add(Me.btnCodigoImpostoRetidoCofins)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtCodigoImpostoRetidoCofins)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label8)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtVariacaoPis)
        Me.gb_Dados_Adicionais.Controls.Add(Me.btnCodigoImpostoRetidoPis)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtCodigoImpostoRetidoPis)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label44)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtVariacaoIrrf)
        Me.gb_Dados_Adicionais.Controls.Add(Me.btnCodigoImpostoRetidoIrrf)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txtCodigoImpostoRetidoIrrf)
        Me.gb_Dados_Adicionais.Controls.Add(Me.cmb_FinalidadeRetencao)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label1)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label5)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label7)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txt_AlISS_Retido)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txt_AlCSLL_Retido)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label2)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label4)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txt_AlPis_Retido)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txt_AlCofins_Retido)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label88)
        Me.gb_Dados_Adicionais.Controls.Add(Me.Label89)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txt_AlINSS_Retido)
        Me.gb_Dados_Adicionais.Controls.Add(Me.txt_AlIRRF_Retido)
        Me.gb_Dados_Adicionais.Location = New System.Drawing.Point(12, 104)
        Me.gb_Dados_Adicionais.Name = "gb_Dados_Adicionais"
        Me.gb_Dados_Adicionais.Size = New System.Drawing.Size(744, 375)
        Me.gb_Dados_Adicionais.TabIndex = 2
        Me.gb_Dados_Adicionais.TabStop = false
        Me.gb_Dados_Adicionais.Text = " Dados Adicionais"
        '
        'txtRegraISS
        '
        Me.txtRegraISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtRegraISS.Location = New System.Drawing.Point(171, 101)
        Me.txtRegraISS.MaxLength = 150
        Me.txtRegraISS.Name = "txtRegraISS"
        Me.txtRegraISS.Size = New System.Drawing.Size(251, 21)
        Me.txtRegraISS.TabIndex = 400
        Me.txtRegraISS.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        '
        'txtRegraCofins
        '
        Me.txtRegraCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtRegraCofins.Location = New System.Drawing.Point(171, 261)
        Me.txtRegraCofins.MaxLength = 150
        Me.txtRegraCofins.Name = "txtRegraCofins"
        Me.txtRegraCofins.Size = New System.Drawing.Size(251, 21)
        Me.txtRegraCofins.TabIndex = 400
        Me.txtRegraCofins.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        '
        'txtRegraINSS
        '
        Me.txtRegraINSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtRegraINSS.Location = New System.Drawing.Point(171, 47)
        Me.txtRegraINSS.MaxLength = 150
        Me.txtRegraINSS.Name = "txtRegraINSS"
        Me.txtRegraINSS.Size = New System.Drawing.Size(251, 21)
        Me.txtRegraINSS.TabIndex = 400
        Me.txtRegraINSS.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label15.Location = New System.Drawing.Point(42, 269)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(114, 13)
        Me.Label15.TabIndex = 402
        Me.Label15.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        Me.Label15.Text = "Regra Base de Cálculo"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label14.Location = New System.Drawing.Point(42, 210)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(114, 13)
        Me.Label14.TabIndex = 402
        Me.Label14.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        Me.Label14.Text = "Regra Base de Cálculo"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label13.Location = New System.Drawing.Point(42, 159)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(114, 13)
        Me.Label13.TabIndex = 402
        Me.Label13.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        Me.Label13.Text = "Regra Base de Cálculo"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label12.Location = New System.Drawing.Point(42, 105)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(114, 13)
        Me.Label12.TabIndex = 402
        Me.Label12.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        Me.Label12.Text = "Regra Base de Cálculo"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label11.Location = New System.Drawing.Point(42, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(114, 13)
        Me.Label11.TabIndex = 402
        Me.Label11.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        Me.Label11.Text = "Regra Base de Cálculo"
        '
        'btnRegraISS
        '
        Me.btnRegraISS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnRegraISS.Location = New System.Drawing.Point(423, 101)
        Me.btnRegraISS.Name = "btnRegraISS"
        Me.btnRegraISS.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraISS.TabIndex = 401
        Me.btnRegraISS.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        Me.btnRegraISS.Text = "..."
        Me.btnRegraISS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraISS.UseVisualStyleBackColor = true
        '
        'txtRegraIRRF
        '
        Me.txtRegraIRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtRegraIRRF.Location = New System.Drawing.Point(171, 153)
        Me.txtRegraIRRF.MaxLength = 150
        Me.txtRegraIRRF.Name = "txtRegraIRRF"
        Me.txtRegraIRRF.Size = New System.Drawing.Size(251, 21)
        Me.txtRegraIRRF.TabIndex = 400
        Me.txtRegraIRRF.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        '
        'txtRegraPIS
        '
        Me.txtRegraPIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtRegraPIS.Location = New System.Drawing.Point(171, 204)
        Me.txtRegraPIS.MaxLength = 150
        Me.txtRegraPIS.Name = "txtRegraPIS"
        Me.txtRegraPIS.Size = New System.Drawing.Size(251, 21)
        Me.txtRegraPIS.TabIndex = 400
        Me.txtRegraPIS.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        '
        'txtRegraCSLL
        '
        Me.txtRegraCSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtRegraCSLL.Location = New System.Drawing.Point(171, 319)
        Me.txtRegraCSLL.MaxLength = 150
        Me.txtRegraCSLL.Name = "txtRegraCSLL"
        Me.txtRegraCSLL.Size = New System.Drawing.Size(251, 21)
        Me.txtRegraCSLL.TabIndex = 400
        Me.txtRegraCSLL.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        '
        'btnRegraCofins
        '
        Me.btnRegraCofins.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnRegraCofins.Location = New System.Drawing.Point(423, 260)
        Me.btnRegraCofins.Name = "btnRegraCofins"
        Me.btnRegraCofins.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraCofins.TabIndex = 401
        Me.btnRegraCofins.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        Me.btnRegraCofins.Text = "..."
        Me.btnRegraCofins.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraCofins.UseVisualStyleBackColor = true
        '
        'btnRegraINSS
        '
        Me.btnRegraINSS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnRegraINSS.Location = New System.Drawing.Point(423, 47)
        Me.btnRegraINSS.Name = "btnRegraINSS"
        Me.btnRegraINSS.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraINSS.TabIndex = 401
        Me.btnRegraINSS.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        Me.btnRegraINSS.Text = "..."
        Me.btnRegraINSS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraINSS.UseVisualStyleBackColor = true
        '
        'btnRegraIRRF
        '
        Me.btnRegraIRRF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnRegraIRRF.Location = New System.Drawing.Point(423, 153)
        Me.btnRegraIRRF.Name = "btnRegraIRRF"
        Me.btnRegraIRRF.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraIRRF.TabIndex = 401
        Me.btnRegraIRRF.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        Me.btnRegraIRRF.Text = "..."
        Me.btnRegraIRRF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraIRRF.UseVisualStyleBackColor = true
        '
        'btnRegraPIS
        '
        Me.btnRegraPIS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnRegraPIS.Location = New System.Drawing.Point(423, 204)
        Me.btnRegraPIS.Name = "btnRegraPIS"
        Me.btnRegraPIS.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraPIS.TabIndex = 401
        Me.btnRegraPIS.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        Me.btnRegraPIS.Text = "..."
        Me.btnRegraPIS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraPIS.UseVisualStyleBackColor = true
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label146.Location = New System.Drawing.Point(42, 322)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(114, 13)
        Me.Label146.TabIndex = 402
        Me.Label146.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        Me.Label146.Text = "Regra Base de Cálculo"
        '
        'btnRegraCsll
        '
        Me.btnRegraCsll.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnRegraCsll.Location = New System.Drawing.Point(423, 319)
        Me.btnRegraCsll.Name = "btnRegraCsll"
        Me.btnRegraCsll.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraCsll.TabIndex = 401
        Me.btnRegraCsll.Tag = "tag_Regra_Base_Calculo_Imposto_Retido"
        Me.btnRegraCsll.Text = "..."
        Me.btnRegraCsll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraCsll.UseVisualStyleBackColor = true
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label10.Location = New System.Drawing.Point(326, 295)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 13)
        Me.Label10.TabIndex = 347
        Me.Label10.Text = "/"
        '
        'txtVariacaoCsll
        '
        Me.txtVariacaoCsll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtVariacaoCsll.Location = New System.Drawing.Point(342, 291)
        Me.txtVariacaoCsll.Name = "txtVariacaoCsll"
        Me.txtVariacaoCsll.Size = New System.Drawing.Size(54, 21)
        Me.txtVariacaoCsll.TabIndex = 345
        Me.txtVariacaoCsll.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnCodigoImpostoRetidoCsll
        '
        Me.btnCodigoImpostoRetidoCsll.Enabled = false
        Me.btnCodigoImpostoRetidoCsll.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCodigoImpostoRetidoCsll.Location = New System.Drawing.Point(397, 290)
        Me.btnCodigoImpostoRetidoCsll.Name = "btnCodigoImpostoRetidoCsll"
        Me.btnCodigoImpostoRetidoCsll.Size = New System.Drawing.Size(25, 23)
        Me.btnCodigoImpostoRetidoCsll.TabIndex = 348
        Me.btnCodigoImpostoRetidoCsll.TabStop = false
        Me.btnCodigoImpostoRetidoCsll.Text = "..."
        Me.btnCodigoImpostoRetidoCsll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCodigoImpostoRetidoCsll.UseVisualStyleBackColor = true
        '
        'txtCodigoImpostoRetidoCsll
        '
        Me.txtCodigoImpostoRetidoCsll.Enabled = false
        Me.txtCodigoImpostoRetidoCsll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtCodigoImpostoRetidoCsll.Location = New System.Drawing.Point(263, 291)
        Me.txtCodigoImpostoRetidoCsll.Name = "txtCodigoImpostoRetidoCsll"
        Me.txtCodigoImpostoRetidoCsll.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigoImpostoRetidoCsll.TabIndex = 346
        Me.txtCodigoImpostoRetidoCsll.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label9.Location = New System.Drawing.Point(326, 237)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 13)
        Me.Label9.TabIndex = 343
        Me.Label9.Text = "/"
        '
        'txtVariacaoCofins
        '
        Me.txtVariacaoCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtVariacaoCofins.Location = New System.Drawing.Point(342, 233)
        Me.txtVariacaoCofins.Name = "txtVariacaoCofins"
        Me.txtVariacaoCofins.Size = New System.Drawing.Size(54, 21)
        Me.txtVariacaoCofins.TabIndex = 341
        Me.txtVariacaoCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnCodigoImpostoRetidoCofins
        '
        Me.btnCodigoImpostoRetidoCofins.Enabled = false
        Me.btnCodigoImpostoRetidoCofins.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCodigoImpostoRetidoCofins.Location = New System.Drawing.Point(397, 232)
        Me.btnCodigoImpostoRetidoCofins.Name = "btnCodigoImpostoRetidoCofins"
        Me.btnCodigoImpostoRetidoCofins.Size = New System.Drawing.Size(25, 23)
        Me.btnCodigoImpostoRetidoCofins.TabIndex = 344
        Me.btnCodigoImpostoRetidoCofins.TabStop = false
        Me.btnCodigoImpostoRetidoCofins.Text = "..."
        Me.btnCodigoImpostoRetidoCofins.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCodigoImpostoRetidoCofins.UseVisualStyleBackColor = true
        '
        'txtCodigoImpostoRetidoCofins
        '
        Me.txtCodigoImpostoRetidoCofins.Enabled = false
        Me.txtCodigoImpostoRetidoCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtCodigoImpostoRetidoCofins.Location = New System.Drawing.Point(263, 233)
        Me.txtCodigoImpostoRetidoCofins.Name = "txtCodigoImpostoRetidoCofins"
        Me.txtCodigoImpostoRetidoCofins.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigoImpostoRetidoCofins.TabIndex = 342
        Me.txtCodigoImpostoRetidoCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label8.Location = New System.Drawing.Point(326, 181)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 13)
        Me.Label8.TabIndex = 339
        Me.Label8.Text = "/"
        '
        'txtVariacaoPis
        '
        Me.txtVariacaoPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtVariacaoPis.Location = New System.Drawing.Point(342, 177)
        Me.txtVariacaoPis.Name = "txtVariacaoPis"
        Me.txtVariacaoPis.Size = New System.Drawing.Size(54, 21)
        Me.txtVariacaoPis.TabIndex = 337
        Me.txtVariacaoPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnCodigoImpostoRetidoPis
        '
        Me.btnCodigoImpostoRetidoPis.Enabled = false
        Me.btnCodigoImpostoRetidoPis.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCodigoImpostoRetidoPis.Location = New System.Drawing.Point(397, 176)
        Me.btnCodigoImpostoRetidoPis.Name = "btnCodigoImpostoRetidoPis"
        Me.btnCodigoImpostoRetidoPis.Size = New System.Drawing.Size(25, 23)
        Me.btnCodigoImpostoRetidoPis.TabIndex = 340
        Me.btnCodigoImpostoRetidoPis.TabStop = false
        Me.btnCodigoImpostoRetidoPis.Text = "..."
        Me.btnCodigoImpostoRetidoPis.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCodigoImpostoRetidoPis.UseVisualStyleBackColor = true
        '
        'txtCodigoImpostoRetidoPis
        '
        Me.txtCodigoImpostoRetidoPis.Enabled = false
        Me.txtCodigoImpostoRetidoPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtCodigoImpostoRetidoPis.Location = New System.Drawing.Point(263, 177)
        Me.txtCodigoImpostoRetidoPis.Name = "txtCodigoImpostoRetidoPis"
        Me.txtCodigoImpostoRetidoPis.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigoImpostoRetidoPis.TabIndex = 338
        Me.txtCodigoImpostoRetidoPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label44.Location = New System.Drawing.Point(326, 132)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(13, 13)
        Me.Label44.TabIndex = 335
        Me.Label44.Text = "/"
        '
        'txtVariacaoIrrf
        '
        Me.txtVariacaoIrrf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtVariacaoIrrf.Location = New System.Drawing.Point(342, 128)
        Me.txtVariacaoIrrf.Name = "txtVariacaoIrrf"
        Me.txtVariacaoIrrf.Size = New System.Drawing.Size(54, 21)
        Me.txtVariacaoIrrf.TabIndex = 333
        Me.txtVariacaoIrrf.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnCodigoImpostoRetidoIrrf
        '
        Me.btnCodigoImpostoRetidoIrrf.Enabled = false
        Me.btnCodigoImpostoRetidoIrrf.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCodigoImpostoRetidoIrrf.Location = New System.Drawing.Point(397, 127)
        Me.btnCodigoImpostoRetidoIrrf.Name = "btnCodigoImpostoRetidoIrrf"
        Me.btnCodigoImpostoRetidoIrrf.Size = New System.Drawing.Size(25, 23)
        Me.btnCodigoImpostoRetidoIrrf.TabIndex = 336
        Me.btnCodigoImpostoRetidoIrrf.TabStop = false
        Me.btnCodigoImpostoRetidoIrrf.Text = "..."
        Me.btnCodigoImpostoRetidoIrrf.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCodigoImpostoRetidoIrrf.UseVisualStyleBackColor = true
        '
        'txtCodigoImpostoRetidoIrrf
        '
        Me.txtCodigoImpostoRetidoIrrf.Enabled = false
        Me.txtCodigoImpostoRetidoIrrf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtCodigoImpostoRetidoIrrf.Location = New System.Drawing.Point(263, 128)
        Me.txtCodigoImpostoRetidoIrrf.Name = "txtCodigoImpostoRetidoIrrf"
        Me.txtCodigoImpostoRetidoIrrf.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigoImpostoRetidoIrrf.TabIndex = 334
        Me.txtCodigoImpostoRetidoIrrf.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_FinalidadeRetencao
        '
        Me.cmb_FinalidadeRetencao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FinalidadeRetencao.FormattingEnabled = true
        Me.cmb_FinalidadeRetencao.Items.AddRange(New Object() {"1 - Calcula Imposto (Padrão).", "2 - Informativo para DIRF."})
        Me.cmb_FinalidadeRetencao.Location = New System.Drawing.Point(171, 346)
        Me.cmb_FinalidadeRetencao.Name = "cmb_FinalidadeRetencao"
        Me.cmb_FinalidadeRetencao.Size = New System.Drawing.Size(184, 21)
        Me.cmb_FinalidadeRetencao.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(52, 349)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 332
        Me.Label1.Text = "Finalidade Retenção"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label5.Location = New System.Drawing.Point(78, 295)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 331
        Me.Label5.Tag = ""
        Me.Label5.Text = "% CSLL Retido"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label7.Location = New System.Drawing.Point(85, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 330
        Me.Label7.Tag = ""
        Me.Label7.Text = "% ISS Retido"
        '
        'txt_AlISS_Retido
        '
        Me.txt_AlISS_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_AlISS_Retido.Location = New System.Drawing.Point(171, 74)
        Me.txt_AlISS_Retido.Name = "txt_AlISS_Retido"
        Me.txt_AlISS_Retido.Size = New System.Drawing.Size(86, 21)
        Me.txt_AlISS_Retido.TabIndex = 1
        Me.txt_AlISS_Retido.Tag = ""
        Me.txt_AlISS_Retido.Text = "0,00"
        Me.txt_AlISS_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_AlCSLL_Retido
        '
        Me.txt_AlCSLL_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_AlCSLL_Retido.Location = New System.Drawing.Point(171, 291)
        Me.txt_AlCSLL_Retido.Name = "txt_AlCSLL_Retido"
        Me.txt_AlCSLL_Retido.Size = New System.Drawing.Size(86, 21)
        Me.txt_AlCSLL_Retido.TabIndex = 5
        Me.txt_AlCSLL_Retido.Tag = ""
        Me.txt_AlCSLL_Retido.Text = "0,00"
        Me.txt_AlCSLL_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(71, 237)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 327
        Me.Label2.Tag = ""
        Me.Label2.Text = "% Cofins Retido"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label4.Location = New System.Drawing.Point(85, 181)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 326
        Me.Label4.Tag = ""
        Me.Label4.Text = "% PIS Retido"
        '
        'txt_AlPis_Retido
        '
        Me.txt_AlPis_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_AlPis_Retido.Location = New System.Drawing.Point(171, 177)
        Me.txt_AlPis_Retido.Name = "txt_AlPis_Retido"
        Me.txt_AlPis_Retido.Size = New System.Drawing.Size(86, 21)
        Me.txt_AlPis_Retido.TabIndex = 3
        Me.txt_AlPis_Retido.Tag = ""
        Me.txt_AlPis_Retido.Text = "0,00"
        Me.txt_AlPis_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_AlCofins_Retido
        '
        Me.txt_AlCofins_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_AlCofins_Retido.Location = New System.Drawing.Point(171, 233)
        Me.txt_AlCofins_Retido.Name = "txt_AlCofins_Retido"
        Me.txt_AlCofins_Retido.Size = New System.Drawing.Size(86, 21)
        Me.txt_AlCofins_Retido.TabIndex = 4
        Me.txt_AlCofins_Retido.Tag = ""
        Me.txt_AlCofins_Retido.Text = "0,00"
        Me.txt_AlCofins_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label88.Location = New System.Drawing.Point(77, 132)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(79, 13)
        Me.Label88.TabIndex = 323
        Me.Label88.Tag = ""
        Me.Label88.Text = "% IRRF Retido"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label89.Location = New System.Drawing.Point(78, 24)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(78, 13)
        Me.Label89.TabIndex = 322
        Me.Label89.Tag = ""
        Me.Label89.Text = "% INSS Retido"
        '
        'txt_AlINSS_Retido
        '
        Me.txt_AlINSS_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_AlINSS_Retido.Location = New System.Drawing.Point(171, 20)
        Me.txt_AlINSS_Retido.Name = "txt_AlINSS_Retido"
        Me.txt_AlINSS_Retido.Size = New System.Drawing.Size(86, 21)
        Me.txt_AlINSS_Retido.TabIndex = 0
        Me.txt_AlINSS_Retido.Tag = ""
        Me.txt_AlINSS_Retido.Text = "0,00"
        Me.txt_AlINSS_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_AlIRRF_Retido
        '
        Me.txt_AlIRRF_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_AlIRRF_Retido.Location = New System.Drawing.Point(171, 128)
        Me.txt_AlIRRF_Retido.Name = "txt_AlIRRF_Retido"
        Me.txt_AlIRRF_Retido.Size = New System.Drawing.Size(86, 21)
        Me.txt_AlIRRF_Retido.TabIndex = 2
        Me.txt_AlIRRF_Retido.Tag = ""
        Me.txt_AlIRRF_Retido.Text = "0,00"
        Me.txt_AlIRRF_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(768, 22)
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
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(38, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 13)
        Me.Label3.TabIndex = 206
        Me.Label3.Text = "Natureza de Estoque"
        '
        'frm_CME_Impostos_Retidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(768, 485)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.lbl_Produto)
        Me.Controls.Add(Me.gb_Dados_Adicionais)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.KeyPreview = true
        Me.Name = "frm_CME_Impostos_Retidos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Natureza de Estoque - Impostos Retidos"
        Me.bar_Menu.ResumeLayout(false)
        Me.bar_Menu.PerformLayout
        Me.gb_Dados_Adicionais.ResumeLayout(false)
        Me.gb_Dados_Adicionais.PerformLayout
        Me.stb_Usuarios.ResumeLayout(false)
        Me.stb_Usuarios.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Novo As ToolStripButton
    Friend WithEvents btn_Editar As ToolStripButton
    Friend WithEvents btn_Excluir As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents btn_Pesquisar As ToolStripButton
    Friend WithEvents separador2 As ToolStripSeparator
    Friend WithEvents btn_Salvar As ToolStripButton
    Friend WithEvents btn_Cancelar As ToolStripButton
    Friend WithEvents separador3 As ToolStripSeparator
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents lbl_Produto As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lbl_Cod As Label
    Friend WithEvents gb_Dados_Adicionais As GroupBox
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents Label3 As Label
    Friend WithEvents Label88 As Label
    Friend WithEvents Label89 As Label
    Friend WithEvents txt_AlINSS_Retido As TextBox
    Friend WithEvents txt_AlIRRF_Retido As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_AlISS_Retido As TextBox
    Friend WithEvents txt_AlCSLL_Retido As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_AlPis_Retido As TextBox
    Friend WithEvents txt_AlCofins_Retido As TextBox
    Friend WithEvents cmb_FinalidadeRetencao As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents txtVariacaoIrrf As TextBox
    Friend WithEvents btnCodigoImpostoRetidoIrrf As Button
    Friend WithEvents txtCodigoImpostoRetidoIrrf As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtVariacaoPis As TextBox
    Friend WithEvents btnCodigoImpostoRetidoPis As Button
    Friend WithEvents txtCodigoImpostoRetidoPis As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtVariacaoCofins As TextBox
    Friend WithEvents btnCodigoImpostoRetidoCofins As Button
    Friend WithEvents txtCodigoImpostoRetidoCofins As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtVariacaoCsll As TextBox
    Friend WithEvents btnCodigoImpostoRetidoCsll As Button
    Friend WithEvents txtCodigoImpostoRetidoCsll As TextBox
    Friend WithEvents txtRegraCSLL As TextBox
    Friend WithEvents Label146 As Label
    Friend WithEvents btnRegraCsll As Button
    Friend WithEvents txtRegraISS As TextBox
    Friend WithEvents txtRegraCofins As TextBox
    Friend WithEvents txtRegraINSS As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents btnRegraISS As Button
    Friend WithEvents txtRegraIRRF As TextBox
    Friend WithEvents txtRegraPIS As TextBox
    Friend WithEvents btnRegraCofins As Button
    Friend WithEvents btnRegraINSS As Button
    Friend WithEvents btnRegraIRRF As Button
    Friend WithEvents btnRegraPIS As Button
End Class
