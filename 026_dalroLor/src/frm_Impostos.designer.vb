Partial Class frm_Impostos
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Impostos))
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
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.txt_Funrural = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_Tributacao = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.txt_Pis_Lucro_Real = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Pis_Recuperar = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Pis_Lucro_Presumido = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Cofins_Recuperar = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Cofins_Lucro_Presumido = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Cofins_Lucro_Real = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Pis_Servico = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_CSSL_Servico = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_IRRF_Servico = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_INSS_Servico = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_Cofins_Servico = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_Ativa = New System.Windows.Forms.ComboBox()
        Me.txt_Vl_Minimo_Ret_Servicos = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_Funrural_PJ = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_II = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_PreEmprego = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_PrRoyaltie = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_PrCredito_Simples_Nacional = New System.Windows.Forms.TextBox()
        Me.lab_PrCredito_Simples_Nacional = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.pnl_Regra_Retencao_Irrf = New System.Windows.Forms.Panel()
        Me.cmb_Regra_Retencao_Irrf = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.cbxPeriodoComulativoRetencoes = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.cmb_Regra_Retencao_Pis_Cofins_Csll = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.cmb_Base_Simples_Nacional = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.txt_Cofins_Retencoes = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.txt_Pis_Retencoes = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.pnl_SimplesNacionalTransporte = New System.Windows.Forms.Panel()
        Me.txt_PrCredito_Simples_Nacional_Transporte = New System.Windows.Forms.TextBox()
        Me.lab_PrCredito_Simples_Nacional_Transporte = New System.Windows.Forms.Label()
        Me.pnl_SimplesNacionalIndustria = New System.Windows.Forms.Panel()
        Me.txt_PrCredito_Simples_Nacional_Industria = New System.Windows.Forms.TextBox()
        Me.lab_PrCredito_Simples_Nacional_Industria = New System.Windows.Forms.Label()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL = New System.Windows.Forms.Panel()
        Me.txt_VlrMinimoRetencoesPISCOFINSCSLL = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.txt_VlMinimo_Retencao_ISS = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.txt_VlMinimo_Retencao_IRRF = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.txt_VlMinimo_Retencao_INSS = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.txtIRRFProduto = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.txtSenar = New System.Windows.Forms.TextBox()
        Me.LabelSenar = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txt_DtEncerramento = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txt_DtInicio = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lay_Produto = New System.Windows.Forms.Panel()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.pnl_Regra_Retencao_Irrf.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.pnl_SimplesNacionalTransporte.SuspendLayout()
        Me.pnl_SimplesNacionalIndustria.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel32.SuspendLayout()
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
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(825, 25)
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
        Me.Label1.Location = New System.Drawing.Point(195, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(179, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Tag = "tag_Funrural"
        Me.Label2.Text = "% Funrural"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(324, 7)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 0
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(170, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Tag = "tag_obs"
        Me.Label3.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(263, 4)
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(516, 50)
        Me.txt_OBS.TabIndex = 33
        Me.txt_OBS.Tag = "tag_obs"
        '
        'txt_Funrural
        '
        Me.txt_Funrural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Funrural.Location = New System.Drawing.Point(263, 3)
        Me.txt_Funrural.Name = "txt_Funrural"
        Me.txt_Funrural.Size = New System.Drawing.Size(86, 21)
        Me.txt_Funrural.TabIndex = 7
        Me.txt_Funrural.Tag = "tag_Funrural"
        Me.txt_Funrural.Text = "0,00"
        Me.txt_Funrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(172, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Tributação"
        '
        'cmb_Tributacao
        '
        Me.cmb_Tributacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tributacao.FormattingEnabled = True
        Me.cmb_Tributacao.Items.AddRange(New Object() {"1-Lucro Real", "2-Presumido", "3-Simples"})
        Me.cmb_Tributacao.Location = New System.Drawing.Point(263, 3)
        Me.cmb_Tributacao.Name = "cmb_Tributacao"
        Me.cmb_Tributacao.Size = New System.Drawing.Size(121, 21)
        Me.cmb_Tributacao.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(123, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(117, 13)
        Me.Label15.TabIndex = 50
        Me.Label15.Text = "Data Encerramento"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(172, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 13)
        Me.Label14.TabIndex = 49
        Me.Label14.Text = "Data Início"
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(351, 7)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 3
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(324, 2)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 2
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(184, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 53
        Me.Label7.Text = "Empresa"
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(263, 3)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 1
        Me.txt_Empresa.Text = "1"
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Pis_Lucro_Real
        '
        Me.txt_Pis_Lucro_Real.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pis_Lucro_Real.Location = New System.Drawing.Point(263, 3)
        Me.txt_Pis_Lucro_Real.Name = "txt_Pis_Lucro_Real"
        Me.txt_Pis_Lucro_Real.Size = New System.Drawing.Size(86, 21)
        Me.txt_Pis_Lucro_Real.TabIndex = 9
        Me.txt_Pis_Lucro_Real.Tag = "tag_Pis_Lucro_Real"
        Me.txt_Pis_Lucro_Real.Text = "0,00"
        Me.txt_Pis_Lucro_Real.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(153, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 13)
        Me.Label10.TabIndex = 55
        Me.Label10.Tag = "tag_Pis_Lucro_Real"
        Me.Label10.Text = "% Pis Lucro Real"
        '
        'txt_Pis_Recuperar
        '
        Me.txt_Pis_Recuperar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pis_Recuperar.Location = New System.Drawing.Point(263, 3)
        Me.txt_Pis_Recuperar.Name = "txt_Pis_Recuperar"
        Me.txt_Pis_Recuperar.Size = New System.Drawing.Size(86, 21)
        Me.txt_Pis_Recuperar.TabIndex = 11
        Me.txt_Pis_Recuperar.Tag = "tag_Pis_Recuperar"
        Me.txt_Pis_Recuperar.Text = "0,00"
        Me.txt_Pis_Recuperar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(153, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(87, 13)
        Me.Label11.TabIndex = 59
        Me.Label11.Tag = "tag_Pis_Recuperar"
        Me.Label11.Text = "% Pis Recuperar"
        '
        'txt_Pis_Lucro_Presumido
        '
        Me.txt_Pis_Lucro_Presumido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pis_Lucro_Presumido.Location = New System.Drawing.Point(263, 3)
        Me.txt_Pis_Lucro_Presumido.Name = "txt_Pis_Lucro_Presumido"
        Me.txt_Pis_Lucro_Presumido.Size = New System.Drawing.Size(86, 21)
        Me.txt_Pis_Lucro_Presumido.TabIndex = 10
        Me.txt_Pis_Lucro_Presumido.Tag = "tag_Pis_Lucro_Presumido"
        Me.txt_Pis_Lucro_Presumido.Text = "0,00"
        Me.txt_Pis_Lucro_Presumido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(125, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(115, 13)
        Me.Label12.TabIndex = 57
        Me.Label12.Tag = "tag_Pis_Lucro_Presumido"
        Me.Label12.Text = "% Pis Lucro Presumido"
        '
        'txt_Cofins_Recuperar
        '
        Me.txt_Cofins_Recuperar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cofins_Recuperar.Location = New System.Drawing.Point(263, 3)
        Me.txt_Cofins_Recuperar.Name = "txt_Cofins_Recuperar"
        Me.txt_Cofins_Recuperar.Size = New System.Drawing.Size(86, 21)
        Me.txt_Cofins_Recuperar.TabIndex = 15
        Me.txt_Cofins_Recuperar.Tag = "tag_Cofins_Recuperar"
        Me.txt_Cofins_Recuperar.Text = "0,00"
        Me.txt_Cofins_Recuperar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(136, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 13)
        Me.Label13.TabIndex = 67
        Me.Label13.Tag = "tag_Cofins_Recuperar"
        Me.Label13.Text = "% Cofins Recuperar"
        '
        'txt_Cofins_Lucro_Presumido
        '
        Me.txt_Cofins_Lucro_Presumido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cofins_Lucro_Presumido.Location = New System.Drawing.Point(263, 3)
        Me.txt_Cofins_Lucro_Presumido.Name = "txt_Cofins_Lucro_Presumido"
        Me.txt_Cofins_Lucro_Presumido.Size = New System.Drawing.Size(86, 21)
        Me.txt_Cofins_Lucro_Presumido.TabIndex = 14
        Me.txt_Cofins_Lucro_Presumido.Tag = "tag_Cofins_Lucro_Presumido"
        Me.txt_Cofins_Lucro_Presumido.Text = "0,00"
        Me.txt_Cofins_Lucro_Presumido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(108, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(132, 13)
        Me.Label16.TabIndex = 65
        Me.Label16.Tag = "tag_Cofins_Lucro_Presumido"
        Me.Label16.Text = "% Cofins Lucro Presumido"
        '
        'txt_Cofins_Lucro_Real
        '
        Me.txt_Cofins_Lucro_Real.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cofins_Lucro_Real.Location = New System.Drawing.Point(263, 3)
        Me.txt_Cofins_Lucro_Real.Name = "txt_Cofins_Lucro_Real"
        Me.txt_Cofins_Lucro_Real.Size = New System.Drawing.Size(86, 21)
        Me.txt_Cofins_Lucro_Real.TabIndex = 13
        Me.txt_Cofins_Lucro_Real.Tag = "tag_Cofins_Lucro_Real"
        Me.txt_Cofins_Lucro_Real.Text = "0,00"
        Me.txt_Cofins_Lucro_Real.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(136, 7)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(104, 13)
        Me.Label17.TabIndex = 63
        Me.Label17.Tag = "tag_Cofins_Lucro_Real"
        Me.Label17.Text = "% Cofins Lucro Real"
        '
        'txt_Pis_Servico
        '
        Me.txt_Pis_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pis_Servico.Location = New System.Drawing.Point(263, 3)
        Me.txt_Pis_Servico.Name = "txt_Pis_Servico"
        Me.txt_Pis_Servico.Size = New System.Drawing.Size(86, 21)
        Me.txt_Pis_Servico.TabIndex = 12
        Me.txt_Pis_Servico.Tag = "tag_Pis_Servico"
        Me.txt_Pis_Servico.Text = "0,00"
        Me.txt_Pis_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(168, 7)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 13)
        Me.Label18.TabIndex = 61
        Me.Label18.Tag = "tag_Pis_Servico"
        Me.Label18.Text = "% Pis Serviço"
        '
        'txt_CSSL_Servico
        '
        Me.txt_CSSL_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CSSL_Servico.Location = New System.Drawing.Point(263, 3)
        Me.txt_CSSL_Servico.Name = "txt_CSSL_Servico"
        Me.txt_CSSL_Servico.Size = New System.Drawing.Size(86, 21)
        Me.txt_CSSL_Servico.TabIndex = 19
        Me.txt_CSSL_Servico.Tag = "tag_CSLL_Servico"
        Me.txt_CSSL_Servico.Text = "0,00"
        Me.txt_CSSL_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(158, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(82, 13)
        Me.Label19.TabIndex = 75
        Me.Label19.Tag = "tag_CSLL_Servico"
        Me.Label19.Text = "% CSLL Serviço"
        '
        'txt_IRRF_Servico
        '
        Me.txt_IRRF_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IRRF_Servico.Location = New System.Drawing.Point(263, 3)
        Me.txt_IRRF_Servico.Name = "txt_IRRF_Servico"
        Me.txt_IRRF_Servico.Size = New System.Drawing.Size(86, 21)
        Me.txt_IRRF_Servico.TabIndex = 18
        Me.txt_IRRF_Servico.Tag = "tag_IRRF_Servico"
        Me.txt_IRRF_Servico.Text = "0,00"
        Me.txt_IRRF_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(157, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(83, 13)
        Me.Label20.TabIndex = 73
        Me.Label20.Tag = "tag_IRRF_Servico"
        Me.Label20.Text = "% IRRF Serviço"
        '
        'txt_INSS_Servico
        '
        Me.txt_INSS_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_INSS_Servico.Location = New System.Drawing.Point(263, 3)
        Me.txt_INSS_Servico.Name = "txt_INSS_Servico"
        Me.txt_INSS_Servico.Size = New System.Drawing.Size(86, 21)
        Me.txt_INSS_Servico.TabIndex = 17
        Me.txt_INSS_Servico.Tag = "tag_INSS_Servico"
        Me.txt_INSS_Servico.Text = "0,00"
        Me.txt_INSS_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(158, 7)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(82, 13)
        Me.Label21.TabIndex = 71
        Me.Label21.Tag = "tag_INSS_Servico"
        Me.Label21.Text = "% INSS Serviço"
        '
        'txt_Cofins_Servico
        '
        Me.txt_Cofins_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cofins_Servico.Location = New System.Drawing.Point(263, 3)
        Me.txt_Cofins_Servico.Name = "txt_Cofins_Servico"
        Me.txt_Cofins_Servico.Size = New System.Drawing.Size(86, 21)
        Me.txt_Cofins_Servico.TabIndex = 16
        Me.txt_Cofins_Servico.Tag = "tag_Cofins_Servico"
        Me.txt_Cofins_Servico.Text = "0,00"
        Me.txt_Cofins_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(151, 7)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(89, 13)
        Me.Label22.TabIndex = 69
        Me.Label22.Tag = "tag_Cofins_Servico"
        Me.Label22.Text = "% Cofins Serviço"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(208, 7)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(32, 13)
        Me.Label23.TabIndex = 77
        Me.Label23.Tag = "tag_Ativo"
        Me.Label23.Text = "Ativa"
        '
        'cmb_Ativa
        '
        Me.cmb_Ativa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativa.FormattingEnabled = True
        Me.cmb_Ativa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativa.Location = New System.Drawing.Point(263, 3)
        Me.cmb_Ativa.Name = "cmb_Ativa"
        Me.cmb_Ativa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativa.TabIndex = 32
        Me.cmb_Ativa.Tag = "tag_Ativo"
        '
        'txt_Vl_Minimo_Ret_Servicos
        '
        Me.txt_Vl_Minimo_Ret_Servicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vl_Minimo_Ret_Servicos.Location = New System.Drawing.Point(263, 3)
        Me.txt_Vl_Minimo_Ret_Servicos.Name = "txt_Vl_Minimo_Ret_Servicos"
        Me.txt_Vl_Minimo_Ret_Servicos.Size = New System.Drawing.Size(86, 21)
        Me.txt_Vl_Minimo_Ret_Servicos.TabIndex = 20
        Me.txt_Vl_Minimo_Ret_Servicos.Tag = "tag_Vl_Minimo_Ret_Servicos"
        Me.txt_Vl_Minimo_Ret_Servicos.Text = "0,00"
        Me.txt_Vl_Minimo_Ret_Servicos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(90, 7)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(150, 13)
        Me.Label24.TabIndex = 79
        Me.Label24.Tag = "tag_Vl_Minimo_Ret_Servicos"
        Me.Label24.Text = "Vlr. Mínimo Retenção Servicos"
        '
        'txt_Funrural_PJ
        '
        Me.txt_Funrural_PJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Funrural_PJ.Location = New System.Drawing.Point(263, 3)
        Me.txt_Funrural_PJ.Name = "txt_Funrural_PJ"
        Me.txt_Funrural_PJ.Size = New System.Drawing.Size(86, 21)
        Me.txt_Funrural_PJ.TabIndex = 8
        Me.txt_Funrural_PJ.Tag = "tag_Funrural_PJ"
        Me.txt_Funrural_PJ.Text = "0,00"
        Me.txt_Funrural_PJ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(165, 7)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(75, 13)
        Me.Label25.TabIndex = 81
        Me.Label25.Tag = "tag_Funrural_PJ"
        Me.Label25.Text = "% Funrural PJ"
        '
        'txt_II
        '
        Me.txt_II.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_II.Location = New System.Drawing.Point(263, 3)
        Me.txt_II.Name = "txt_II"
        Me.txt_II.Size = New System.Drawing.Size(86, 21)
        Me.txt_II.TabIndex = 25
        Me.txt_II.Tag = "tag_II"
        Me.txt_II.Text = "0,00"
        Me.txt_II.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(96, 7)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(144, 13)
        Me.Label26.TabIndex = 83
        Me.Label26.Tag = "tag_II"
        Me.Label26.Text = "% Imposto de Importação II"
        '
        'txt_PreEmprego
        '
        Me.txt_PreEmprego.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PreEmprego.Location = New System.Drawing.Point(263, 3)
        Me.txt_PreEmprego.Name = "txt_PreEmprego"
        Me.txt_PreEmprego.Size = New System.Drawing.Size(86, 21)
        Me.txt_PreEmprego.TabIndex = 26
        Me.txt_PreEmprego.Tag = "tag_PreEmprego"
        Me.txt_PreEmprego.Text = "0,00"
        Me.txt_PreEmprego.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(157, 7)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(83, 13)
        Me.Label27.TabIndex = 85
        Me.Label27.Tag = "tag_PreEmprego"
        Me.Label27.Text = "% Pró-Emprego"
        '
        'txt_PrRoyaltie
        '
        Me.txt_PrRoyaltie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrRoyaltie.Location = New System.Drawing.Point(263, 3)
        Me.txt_PrRoyaltie.Name = "txt_PrRoyaltie"
        Me.txt_PrRoyaltie.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrRoyaltie.TabIndex = 26
        Me.txt_PrRoyaltie.Tag = "tag_PrRoyaltie"
        Me.txt_PrRoyaltie.Text = "0,00"
        Me.txt_PrRoyaltie.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(180, 7)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(60, 13)
        Me.Label28.TabIndex = 87
        Me.Label28.Tag = "tag_PrRoyaltie"
        Me.Label28.Text = "% Royaltie"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(825, 22)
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
        'txt_PrCredito_Simples_Nacional
        '
        Me.txt_PrCredito_Simples_Nacional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCredito_Simples_Nacional.Location = New System.Drawing.Point(263, 3)
        Me.txt_PrCredito_Simples_Nacional.Name = "txt_PrCredito_Simples_Nacional"
        Me.txt_PrCredito_Simples_Nacional.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrCredito_Simples_Nacional.TabIndex = 27
        Me.txt_PrCredito_Simples_Nacional.Tag = "tag_PrCredito_Simples_Nacional"
        Me.txt_PrCredito_Simples_Nacional.Text = "0,00"
        Me.txt_PrCredito_Simples_Nacional.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrCredito_Simples_Nacional
        '
        Me.lab_PrCredito_Simples_Nacional.AutoSize = True
        Me.lab_PrCredito_Simples_Nacional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrCredito_Simples_Nacional.Location = New System.Drawing.Point(56, 7)
        Me.lab_PrCredito_Simples_Nacional.Name = "lab_PrCredito_Simples_Nacional"
        Me.lab_PrCredito_Simples_Nacional.Size = New System.Drawing.Size(184, 13)
        Me.lab_PrCredito_Simples_Nacional.TabIndex = 218
        Me.lab_PrCredito_Simples_Nacional.Tag = "tag_PrCredito_Simples_Nacional"
        Me.lab_PrCredito_Simples_Nacional.Text = "% Crédito Simples Nacional Comércio"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Panel31)
        Me.pnl_Principal.Controls.Add(Me.Panel30)
        Me.pnl_Principal.Controls.Add(Me.pnl_Regra_Retencao_Irrf)
        Me.pnl_Principal.Controls.Add(Me.Panel33)
        Me.pnl_Principal.Controls.Add(Me.Panel29)
        Me.pnl_Principal.Controls.Add(Me.Panel28)
        Me.pnl_Principal.Controls.Add(Me.Panel27)
        Me.pnl_Principal.Controls.Add(Me.Panel26)
        Me.pnl_Principal.Controls.Add(Me.pnl_SimplesNacionalTransporte)
        Me.pnl_Principal.Controls.Add(Me.pnl_SimplesNacionalIndustria)
        Me.pnl_Principal.Controls.Add(Me.Panel25)
        Me.pnl_Principal.Controls.Add(Me.Panel24)
        Me.pnl_Principal.Controls.Add(Me.Panel23)
        Me.pnl_Principal.Controls.Add(Me.Panel22)
        Me.pnl_Principal.Controls.Add(Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.Panel19)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel34)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel7)
        Me.pnl_Principal.Controls.Add(Me.Panel32)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.lay_Produto)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(825, 834)
        Me.pnl_Principal.TabIndex = 2
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.txt_OBS)
        Me.Panel31.Controls.Add(Me.Label3)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(0, 912)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(808, 56)
        Me.Panel31.TabIndex = 31
        Me.Panel31.Tag = "v"
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.cmb_Ativa)
        Me.Panel30.Controls.Add(Me.Label23)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(0, 888)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(808, 24)
        Me.Panel30.TabIndex = 30
        Me.Panel30.Tag = "tag_Ativo"
        '
        'pnl_Regra_Retencao_Irrf
        '
        Me.pnl_Regra_Retencao_Irrf.Controls.Add(Me.cmb_Regra_Retencao_Irrf)
        Me.pnl_Regra_Retencao_Irrf.Controls.Add(Me.Label33)
        Me.pnl_Regra_Retencao_Irrf.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Regra_Retencao_Irrf.Location = New System.Drawing.Point(0, 864)
        Me.pnl_Regra_Retencao_Irrf.Name = "pnl_Regra_Retencao_Irrf"
        Me.pnl_Regra_Retencao_Irrf.Size = New System.Drawing.Size(808, 24)
        Me.pnl_Regra_Retencao_Irrf.TabIndex = 33
        Me.pnl_Regra_Retencao_Irrf.Tag = "tag_Regra_Retencao_Irrf"
        '
        'cmb_Regra_Retencao_Irrf
        '
        Me.cmb_Regra_Retencao_Irrf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Regra_Retencao_Irrf.FormattingEnabled = True
        Me.cmb_Regra_Retencao_Irrf.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Regra_Retencao_Irrf.Location = New System.Drawing.Point(263, 3)
        Me.cmb_Regra_Retencao_Irrf.Name = "cmb_Regra_Retencao_Irrf"
        Me.cmb_Regra_Retencao_Irrf.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Regra_Retencao_Irrf.TabIndex = 31
        Me.cmb_Regra_Retencao_Irrf.Tag = "tag_Regra_Retencao_Irrf"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(104, 7)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(136, 13)
        Me.Label33.TabIndex = 232
        Me.Label33.Tag = "tag_Regra_Retencao_Irrf"
        Me.Label33.Text = "Retenção IRRF Cumulativa"
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.cbxPeriodoComulativoRetencoes)
        Me.Panel33.Controls.Add(Me.Label34)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(0, 840)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(808, 24)
        Me.Panel33.TabIndex = 37
        Me.Panel33.Tag = "tag_Base_Simples_Nacional"
        '
        'cbxPeriodoComulativoRetencoes
        '
        Me.cbxPeriodoComulativoRetencoes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPeriodoComulativoRetencoes.FormattingEnabled = True
        Me.cbxPeriodoComulativoRetencoes.Items.AddRange(New Object() {"Mensal", "Diário"})
        Me.cbxPeriodoComulativoRetencoes.Location = New System.Drawing.Point(263, 3)
        Me.cbxPeriodoComulativoRetencoes.Name = "cbxPeriodoComulativoRetencoes"
        Me.cbxPeriodoComulativoRetencoes.Size = New System.Drawing.Size(121, 21)
        Me.cbxPeriodoComulativoRetencoes.TabIndex = 30
        Me.cbxPeriodoComulativoRetencoes.Tag = "tag_Base_Simples_Nacional"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(38, 6)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(202, 13)
        Me.Label34.TabIndex = 220
        Me.Label34.Tag = "tag_Base_Simples_Nacional"
        Me.Label34.Text = "Período de Cumulatividade Contribuições"
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.cmb_Regra_Retencao_Pis_Cofins_Csll)
        Me.Panel29.Controls.Add(Me.Label31)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 816)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(808, 24)
        Me.Panel29.TabIndex = 29
        Me.Panel29.Tag = "tag_Regra_Retencao_Pis_Cofins_Csll"
        '
        'cmb_Regra_Retencao_Pis_Cofins_Csll
        '
        Me.cmb_Regra_Retencao_Pis_Cofins_Csll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Regra_Retencao_Pis_Cofins_Csll.FormattingEnabled = True
        Me.cmb_Regra_Retencao_Pis_Cofins_Csll.Items.AddRange(New Object() {"Não", "Sim - Não Cumulativo", "Sim - Cumulativo"})
        Me.cmb_Regra_Retencao_Pis_Cofins_Csll.Location = New System.Drawing.Point(263, 3)
        Me.cmb_Regra_Retencao_Pis_Cofins_Csll.Name = "cmb_Regra_Retencao_Pis_Cofins_Csll"
        Me.cmb_Regra_Retencao_Pis_Cofins_Csll.Size = New System.Drawing.Size(136, 21)
        Me.cmb_Regra_Retencao_Pis_Cofins_Csll.TabIndex = 31
        Me.cmb_Regra_Retencao_Pis_Cofins_Csll.Tag = "tag_Regra_Retencao_Pis_Cofins_Csll"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(56, 7)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(186, 13)
        Me.Label31.TabIndex = 232
        Me.Label31.Tag = "tag_Regra_Retencao_Pis_Cofins_Csll"
        Me.Label31.Text = "Retenção Pis/Cofins/CSLL Cumulativa"
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.cmb_Base_Simples_Nacional)
        Me.Panel28.Controls.Add(Me.Label4)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 792)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(808, 24)
        Me.Panel28.TabIndex = 28
        Me.Panel28.Tag = "tag_Base_Simples_Nacional"
        '
        'cmb_Base_Simples_Nacional
        '
        Me.cmb_Base_Simples_Nacional.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Base_Simples_Nacional.FormattingEnabled = True
        Me.cmb_Base_Simples_Nacional.Items.AddRange(New Object() {"Total Nota Fiscal", "Total Base Icms"})
        Me.cmb_Base_Simples_Nacional.Location = New System.Drawing.Point(263, 3)
        Me.cmb_Base_Simples_Nacional.Name = "cmb_Base_Simples_Nacional"
        Me.cmb_Base_Simples_Nacional.Size = New System.Drawing.Size(121, 21)
        Me.cmb_Base_Simples_Nacional.TabIndex = 30
        Me.cmb_Base_Simples_Nacional.Tag = "tag_Base_Simples_Nacional"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(54, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(186, 13)
        Me.Label4.TabIndex = 220
        Me.Label4.Tag = "tag_Base_Simples_Nacional"
        Me.Label4.Text = "Base Cálculo Crédito Simples Nacional"
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.txt_Cofins_Retencoes)
        Me.Panel27.Controls.Add(Me.Label30)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 768)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(808, 24)
        Me.Panel27.TabIndex = 27
        Me.Panel27.Tag = "tag_Cofins_Retencoes"
        '
        'txt_Cofins_Retencoes
        '
        Me.txt_Cofins_Retencoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cofins_Retencoes.Location = New System.Drawing.Point(263, 3)
        Me.txt_Cofins_Retencoes.Name = "txt_Cofins_Retencoes"
        Me.txt_Cofins_Retencoes.Size = New System.Drawing.Size(86, 21)
        Me.txt_Cofins_Retencoes.TabIndex = 29
        Me.txt_Cofins_Retencoes.Tag = "tag_Cofins_Retencoes"
        Me.txt_Cofins_Retencoes.Text = "0,00"
        Me.txt_Cofins_Retencoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(135, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(105, 13)
        Me.Label30.TabIndex = 230
        Me.Label30.Tag = "tag_Cofins_Retencoes"
        Me.Label30.Text = "% Cofins Retenções"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.txt_Pis_Retencoes)
        Me.Panel26.Controls.Add(Me.Label29)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 744)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(808, 24)
        Me.Panel26.TabIndex = 26
        Me.Panel26.Tag = "tag_Pis_Retencoes"
        '
        'txt_Pis_Retencoes
        '
        Me.txt_Pis_Retencoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pis_Retencoes.Location = New System.Drawing.Point(263, 3)
        Me.txt_Pis_Retencoes.Name = "txt_Pis_Retencoes"
        Me.txt_Pis_Retencoes.Size = New System.Drawing.Size(86, 21)
        Me.txt_Pis_Retencoes.TabIndex = 28
        Me.txt_Pis_Retencoes.Tag = "tag_Pis_Retencoes"
        Me.txt_Pis_Retencoes.Text = "0,00"
        Me.txt_Pis_Retencoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(152, 7)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(88, 13)
        Me.Label29.TabIndex = 229
        Me.Label29.Tag = "tag_Pis_Retencoes"
        Me.Label29.Text = "% Pis Retenções"
        '
        'pnl_SimplesNacionalTransporte
        '
        Me.pnl_SimplesNacionalTransporte.Controls.Add(Me.txt_PrCredito_Simples_Nacional_Transporte)
        Me.pnl_SimplesNacionalTransporte.Controls.Add(Me.lab_PrCredito_Simples_Nacional_Transporte)
        Me.pnl_SimplesNacionalTransporte.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_SimplesNacionalTransporte.Location = New System.Drawing.Point(0, 720)
        Me.pnl_SimplesNacionalTransporte.Name = "pnl_SimplesNacionalTransporte"
        Me.pnl_SimplesNacionalTransporte.Size = New System.Drawing.Size(808, 24)
        Me.pnl_SimplesNacionalTransporte.TabIndex = 35
        Me.pnl_SimplesNacionalTransporte.Tag = "tag_PrCredito_Simples_Nacional_Comercio"
        '
        'txt_PrCredito_Simples_Nacional_Transporte
        '
        Me.txt_PrCredito_Simples_Nacional_Transporte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCredito_Simples_Nacional_Transporte.Location = New System.Drawing.Point(263, 3)
        Me.txt_PrCredito_Simples_Nacional_Transporte.Name = "txt_PrCredito_Simples_Nacional_Transporte"
        Me.txt_PrCredito_Simples_Nacional_Transporte.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrCredito_Simples_Nacional_Transporte.TabIndex = 27
        Me.txt_PrCredito_Simples_Nacional_Transporte.Tag = "tag_PrCredito_Simples_Nacional_Transporte"
        Me.txt_PrCredito_Simples_Nacional_Transporte.Text = "0,00"
        Me.txt_PrCredito_Simples_Nacional_Transporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrCredito_Simples_Nacional_Transporte
        '
        Me.lab_PrCredito_Simples_Nacional_Transporte.AutoSize = True
        Me.lab_PrCredito_Simples_Nacional_Transporte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrCredito_Simples_Nacional_Transporte.Location = New System.Drawing.Point(47, 7)
        Me.lab_PrCredito_Simples_Nacional_Transporte.Name = "lab_PrCredito_Simples_Nacional_Transporte"
        Me.lab_PrCredito_Simples_Nacional_Transporte.Size = New System.Drawing.Size(193, 13)
        Me.lab_PrCredito_Simples_Nacional_Transporte.TabIndex = 218
        Me.lab_PrCredito_Simples_Nacional_Transporte.Tag = "tag_PrCredito_Simples_Nacional"
        Me.lab_PrCredito_Simples_Nacional_Transporte.Text = "% Crédito Simples Nacional Transporte"
        '
        'pnl_SimplesNacionalIndustria
        '
        Me.pnl_SimplesNacionalIndustria.Controls.Add(Me.txt_PrCredito_Simples_Nacional_Industria)
        Me.pnl_SimplesNacionalIndustria.Controls.Add(Me.lab_PrCredito_Simples_Nacional_Industria)
        Me.pnl_SimplesNacionalIndustria.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_SimplesNacionalIndustria.Location = New System.Drawing.Point(0, 696)
        Me.pnl_SimplesNacionalIndustria.Name = "pnl_SimplesNacionalIndustria"
        Me.pnl_SimplesNacionalIndustria.Size = New System.Drawing.Size(808, 24)
        Me.pnl_SimplesNacionalIndustria.TabIndex = 34
        Me.pnl_SimplesNacionalIndustria.Tag = "tag_PrCredito_Simples_Nacional_Industria"
        '
        'txt_PrCredito_Simples_Nacional_Industria
        '
        Me.txt_PrCredito_Simples_Nacional_Industria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCredito_Simples_Nacional_Industria.Location = New System.Drawing.Point(263, 3)
        Me.txt_PrCredito_Simples_Nacional_Industria.Name = "txt_PrCredito_Simples_Nacional_Industria"
        Me.txt_PrCredito_Simples_Nacional_Industria.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrCredito_Simples_Nacional_Industria.TabIndex = 27
        Me.txt_PrCredito_Simples_Nacional_Industria.Tag = "tag_PrCredito_Simples_Nacional_Industria"
        Me.txt_PrCredito_Simples_Nacional_Industria.Text = "0,00"
        Me.txt_PrCredito_Simples_Nacional_Industria.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrCredito_Simples_Nacional_Industria
        '
        Me.lab_PrCredito_Simples_Nacional_Industria.AutoSize = True
        Me.lab_PrCredito_Simples_Nacional_Industria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrCredito_Simples_Nacional_Industria.Location = New System.Drawing.Point(56, 7)
        Me.lab_PrCredito_Simples_Nacional_Industria.Name = "lab_PrCredito_Simples_Nacional_Industria"
        Me.lab_PrCredito_Simples_Nacional_Industria.Size = New System.Drawing.Size(183, 13)
        Me.lab_PrCredito_Simples_Nacional_Industria.TabIndex = 218
        Me.lab_PrCredito_Simples_Nacional_Industria.Tag = "tag_PrCredito_Simples_Nacional"
        Me.lab_PrCredito_Simples_Nacional_Industria.Text = "% Crédito Simples Nacional Indústria"
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.txt_PrCredito_Simples_Nacional)
        Me.Panel25.Controls.Add(Me.lab_PrCredito_Simples_Nacional)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 672)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(808, 24)
        Me.Panel25.TabIndex = 25
        Me.Panel25.Tag = "tag_PrCredito_Simples_Nacional"
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.txt_PrRoyaltie)
        Me.Panel24.Controls.Add(Me.Label28)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 648)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(808, 24)
        Me.Panel24.TabIndex = 24
        Me.Panel24.Tag = "tag_PrRoyaltie"
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txt_PreEmprego)
        Me.Panel23.Controls.Add(Me.Label27)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 624)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(808, 24)
        Me.Panel23.TabIndex = 23
        Me.Panel23.Tag = "tag_PreEmprego"
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txt_II)
        Me.Panel22.Controls.Add(Me.Label26)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 600)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(808, 24)
        Me.Panel22.TabIndex = 22
        Me.Panel22.Tag = "tag_II"
        '
        'pnl_VlrMinimoRetencoesPISCOFINSCSLL
        '
        Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL.Controls.Add(Me.txt_VlrMinimoRetencoesPISCOFINSCSLL)
        Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL.Controls.Add(Me.Label32)
        Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL.Location = New System.Drawing.Point(0, 576)
        Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL.Name = "pnl_VlrMinimoRetencoesPISCOFINSCSLL"
        Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL.Size = New System.Drawing.Size(808, 24)
        Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL.TabIndex = 32
        Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL.Tag = "tag_VlrMinimoRetencoesPISCOFINSCSLL"
        '
        'txt_VlrMinimoRetencoesPISCOFINSCSLL
        '
        Me.txt_VlrMinimoRetencoesPISCOFINSCSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlrMinimoRetencoesPISCOFINSCSLL.Location = New System.Drawing.Point(263, 3)
        Me.txt_VlrMinimoRetencoesPISCOFINSCSLL.Name = "txt_VlrMinimoRetencoesPISCOFINSCSLL"
        Me.txt_VlrMinimoRetencoesPISCOFINSCSLL.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlrMinimoRetencoesPISCOFINSCSLL.TabIndex = 24
        Me.txt_VlrMinimoRetencoesPISCOFINSCSLL.Tag = "tag_VlrMinimoRetencoesPISCOFINSCSLL"
        Me.txt_VlrMinimoRetencoesPISCOFINSCSLL.Text = "0,00"
        Me.txt_VlrMinimoRetencoesPISCOFINSCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(45, 7)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(195, 13)
        Me.Label32.TabIndex = 79
        Me.Label32.Tag = "tag_VlrMinimoRetencoesPISCOFINSCSLL"
        Me.Label32.Text = "Vlr. Mínimo Retenção PIS/COFINS/CSLL"
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.txt_VlMinimo_Retencao_ISS)
        Me.Panel21.Controls.Add(Me.Label9)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 552)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(808, 24)
        Me.Panel21.TabIndex = 21
        Me.Panel21.Tag = "tag_VlMinimo_Retencao_ISS"
        '
        'txt_VlMinimo_Retencao_ISS
        '
        Me.txt_VlMinimo_Retencao_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlMinimo_Retencao_ISS.Location = New System.Drawing.Point(263, 3)
        Me.txt_VlMinimo_Retencao_ISS.Name = "txt_VlMinimo_Retencao_ISS"
        Me.txt_VlMinimo_Retencao_ISS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlMinimo_Retencao_ISS.TabIndex = 23
        Me.txt_VlMinimo_Retencao_ISS.Tag = "tag_VlMinimo_Retencao_ISS"
        Me.txt_VlMinimo_Retencao_ISS.Text = "0,00"
        Me.txt_VlMinimo_Retencao_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(114, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(126, 13)
        Me.Label9.TabIndex = 226
        Me.Label9.Tag = "tag_VlMinimo_Retencao_ISS"
        Me.Label9.Text = "Vlr. Mínimo Retenção ISS"
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.txt_VlMinimo_Retencao_IRRF)
        Me.Panel20.Controls.Add(Me.Label8)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 528)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(808, 24)
        Me.Panel20.TabIndex = 20
        Me.Panel20.Tag = "tag_VlMinimo_Retencao_IRRF"
        '
        'txt_VlMinimo_Retencao_IRRF
        '
        Me.txt_VlMinimo_Retencao_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlMinimo_Retencao_IRRF.Location = New System.Drawing.Point(263, 3)
        Me.txt_VlMinimo_Retencao_IRRF.Name = "txt_VlMinimo_Retencao_IRRF"
        Me.txt_VlMinimo_Retencao_IRRF.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlMinimo_Retencao_IRRF.TabIndex = 22
        Me.txt_VlMinimo_Retencao_IRRF.Tag = "tag_VlMinimo_Retencao_IRRF"
        Me.txt_VlMinimo_Retencao_IRRF.Text = "0,00"
        Me.txt_VlMinimo_Retencao_IRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(106, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(134, 13)
        Me.Label8.TabIndex = 224
        Me.Label8.Tag = "tag_VlMinimo_Retencao_IRRF"
        Me.Label8.Text = "Vlr. Mínimo Retenção IRRF"
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.txt_VlMinimo_Retencao_INSS)
        Me.Panel19.Controls.Add(Me.Label5)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 504)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(808, 24)
        Me.Panel19.TabIndex = 19
        Me.Panel19.Tag = "tag_VlMinimo_Retencao_INSS"
        '
        'txt_VlMinimo_Retencao_INSS
        '
        Me.txt_VlMinimo_Retencao_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlMinimo_Retencao_INSS.Location = New System.Drawing.Point(263, 3)
        Me.txt_VlMinimo_Retencao_INSS.Name = "txt_VlMinimo_Retencao_INSS"
        Me.txt_VlMinimo_Retencao_INSS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlMinimo_Retencao_INSS.TabIndex = 21
        Me.txt_VlMinimo_Retencao_INSS.Tag = "tag_VlMinimo_Retencao_INSS"
        Me.txt_VlMinimo_Retencao_INSS.Text = "0,00"
        Me.txt_VlMinimo_Retencao_INSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(107, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(133, 13)
        Me.Label5.TabIndex = 222
        Me.Label5.Tag = "tag_VlMinimo_Retencao_INSS"
        Me.Label5.Text = "Vlr. Mínimo Retenção INSS"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.txt_Vl_Minimo_Ret_Servicos)
        Me.Panel18.Controls.Add(Me.Label24)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 480)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(808, 24)
        Me.Panel18.TabIndex = 18
        Me.Panel18.Tag = "tag_Vl_Minimo_Ret_Servicos"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.txt_CSSL_Servico)
        Me.Panel17.Controls.Add(Me.Label19)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 456)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(808, 24)
        Me.Panel17.TabIndex = 17
        Me.Panel17.Tag = "tag_CSLL_Servico"
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.txtIRRFProduto)
        Me.Panel34.Controls.Add(Me.Label35)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(0, 432)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(808, 24)
        Me.Panel34.TabIndex = 74
        Me.Panel34.Tag = "tag_IRRF_Nota_Fiscal"
        '
        'txtIRRFProduto
        '
        Me.txtIRRFProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIRRFProduto.Location = New System.Drawing.Point(263, 3)
        Me.txtIRRFProduto.Name = "txtIRRFProduto"
        Me.txtIRRFProduto.Size = New System.Drawing.Size(86, 21)
        Me.txtIRRFProduto.TabIndex = 18
        Me.txtIRRFProduto.Tag = "tag_IRRF_Nota_Fiscal"
        Me.txtIRRFProduto.Text = "0,00"
        Me.txtIRRFProduto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(140, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(100, 13)
        Me.Label35.TabIndex = 73
        Me.Label35.Tag = "tag_IRRF_Nota_Fiscal"
        Me.Label35.Text = "% IRRF Nota Fiscal"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txt_IRRF_Servico)
        Me.Panel16.Controls.Add(Me.Label20)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 408)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(808, 24)
        Me.Panel16.TabIndex = 16
        Me.Panel16.Tag = "tag_IRRF_Servico"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_INSS_Servico)
        Me.Panel15.Controls.Add(Me.Label21)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 384)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(808, 24)
        Me.Panel15.TabIndex = 15
        Me.Panel15.Tag = "tag_INSS_Servico"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txt_Cofins_Servico)
        Me.Panel14.Controls.Add(Me.Label22)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 360)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(808, 24)
        Me.Panel14.TabIndex = 14
        Me.Panel14.Tag = "tag_Cofins_Servico"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txt_Cofins_Recuperar)
        Me.Panel13.Controls.Add(Me.Label13)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 336)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(808, 24)
        Me.Panel13.TabIndex = 13
        Me.Panel13.Tag = "tag_Cofins_Recuperar"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txt_Cofins_Lucro_Presumido)
        Me.Panel12.Controls.Add(Me.Label16)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 312)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(808, 24)
        Me.Panel12.TabIndex = 12
        Me.Panel12.Tag = "tag_Cofins_Lucro_Presumido"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txt_Cofins_Lucro_Real)
        Me.Panel11.Controls.Add(Me.Label17)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 288)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(808, 24)
        Me.Panel11.TabIndex = 11
        Me.Panel11.Tag = "tag_Cofins_Lucro_Real"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txt_Pis_Servico)
        Me.Panel10.Controls.Add(Me.Label18)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 264)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(808, 24)
        Me.Panel10.TabIndex = 10
        Me.Panel10.Tag = "tag_Pis_Servico"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txt_Pis_Recuperar)
        Me.Panel9.Controls.Add(Me.Label11)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 240)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(808, 24)
        Me.Panel9.TabIndex = 9
        Me.Panel9.Tag = "tag_Pis_Recuperar"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txt_Pis_Lucro_Presumido)
        Me.Panel8.Controls.Add(Me.Label12)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 216)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(808, 24)
        Me.Panel8.TabIndex = 8
        Me.Panel8.Tag = "tag_Pis_Lucro_Presumido"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txt_Pis_Lucro_Real)
        Me.Panel7.Controls.Add(Me.Label10)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 192)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(808, 24)
        Me.Panel7.TabIndex = 7
        Me.Panel7.Tag = "tag_Pis_Lucro_Real"
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.txtSenar)
        Me.Panel32.Controls.Add(Me.LabelSenar)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(0, 168)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(808, 24)
        Me.Panel32.TabIndex = 36
        Me.Panel32.Tag = "tag_Senar"
        '
        'txtSenar
        '
        Me.txtSenar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSenar.Location = New System.Drawing.Point(263, 3)
        Me.txtSenar.Name = "txtSenar"
        Me.txtSenar.Size = New System.Drawing.Size(86, 21)
        Me.txtSenar.TabIndex = 8
        Me.txtSenar.Tag = "tag_Senar"
        Me.txtSenar.Text = "0,00"
        Me.txtSenar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelSenar
        '
        Me.LabelSenar.AutoSize = True
        Me.LabelSenar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSenar.Location = New System.Drawing.Point(191, 7)
        Me.LabelSenar.Name = "LabelSenar"
        Me.LabelSenar.Size = New System.Drawing.Size(49, 13)
        Me.LabelSenar.TabIndex = 81
        Me.LabelSenar.Tag = "tag_Senar"
        Me.LabelSenar.Text = "% Senar"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txt_Funrural_PJ)
        Me.Panel6.Controls.Add(Me.Label25)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 144)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(808, 24)
        Me.Panel6.TabIndex = 6
        Me.Panel6.Tag = "tag_Funrural_PJ"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_Funrural)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 120)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(808, 24)
        Me.Panel5.TabIndex = 5
        Me.Panel5.Tag = "tag_Funrural"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_DtEncerramento)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 96)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(808, 24)
        Me.Panel4.TabIndex = 4
        '
        'txt_DtEncerramento
        '
        Me.txt_DtEncerramento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEncerramento.Location = New System.Drawing.Point(263, 3)
        Me.txt_DtEncerramento.Name = "txt_DtEncerramento"
        Me.txt_DtEncerramento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEncerramento.TabIndex = 6
        Me.txt_DtEncerramento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txt_DtInicio)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 72)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(808, 24)
        Me.Panel3.TabIndex = 3
        '
        'txt_DtInicio
        '
        Me.txt_DtInicio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicio.Location = New System.Drawing.Point(263, 3)
        Me.txt_DtInicio.Name = "txt_DtInicio"
        Me.txt_DtInicio.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicio.TabIndex = 5
        Me.txt_DtInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmb_Tributacao)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(808, 24)
        Me.Panel2.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_Empresa)
        Me.Panel1.Controls.Add(Me.lbl_Empresa)
        Me.Panel1.Controls.Add(Me.btn_Empresa)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(808, 24)
        Me.Panel1.TabIndex = 1
        '
        'lay_Produto
        '
        Me.lay_Produto.Controls.Add(Me.txt_Codigo)
        Me.lay_Produto.Controls.Add(Me.lbl_Cod)
        Me.lay_Produto.Controls.Add(Me.Label1)
        Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Produto.Location = New System.Drawing.Point(0, 0)
        Me.lay_Produto.Name = "lay_Produto"
        Me.lay_Produto.Size = New System.Drawing.Size(808, 24)
        Me.lay_Produto.TabIndex = 0
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(263, 3)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 5
        Me.txt_Codigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frm_Impostos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 15)
        Me.ClientSize = New System.Drawing.Size(825, 881)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Impostos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "6"
        Me.Text = "Cadastro de Impostos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        Me.pnl_Regra_Retencao_Irrf.ResumeLayout(False)
        Me.pnl_Regra_Retencao_Irrf.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.pnl_SimplesNacionalTransporte.ResumeLayout(False)
        Me.pnl_SimplesNacionalTransporte.PerformLayout()
        Me.pnl_SimplesNacionalIndustria.ResumeLayout(False)
        Me.pnl_SimplesNacionalIndustria.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL.ResumeLayout(False)
        Me.pnl_VlrMinimoRetencoesPISCOFINSCSLL.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel32.ResumeLayout(False)
        Me.Panel32.PerformLayout()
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
