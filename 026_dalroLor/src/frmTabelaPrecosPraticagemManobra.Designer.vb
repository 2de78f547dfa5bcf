<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTabelaPrecosPraticagemManobra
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTabelaPrecosPraticagemManobra))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.lblFilial = New System.Windows.Forms.Label()
        Me.lblTabela = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTabela = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFilial = New System.Windows.Forms.TextBox()
        Me.pnlItem = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.cmbTipoBandeira = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblTipoNavio = New System.Windows.Forms.Label()
        Me.lbkTipoNavio = New System.Windows.Forms.Label()
        Me.txtTipoNavio = New System.Windows.Forms.TextBox()
        Me.btnTipoNavio = New System.Windows.Forms.Button()
        Me.txtGRTFinal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtGRTInicial = New System.Windows.Forms.TextBox()
        Me.lblServico = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbkDescricaoServico = New System.Windows.Forms.Label()
        Me.txtServico = New System.Windows.Forms.TextBox()
        Me.btnServico = New System.Windows.Forms.Button()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_GRT_INICIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_GRT_FINAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PRATICAGEM_TIPO_NAVIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TIPO_BANDEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VALOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.pnlItem.SuspendLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.ToolStripSeparator1, Me.btn_Historico_Alteracoes, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1348, 25)
        Me.bar_Menu.TabIndex = 261
        Me.bar_Menu.Text = "c"
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Enabled = False
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditar.Enabled = False
        Me.btnEditar.Image = CType(resources.GetObject("btnEditar.Image"), System.Drawing.Image)
        Me.btnEditar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(23, 22)
        '
        'btnExcluir
        '
        Me.btnExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExcluir.Image = CType(resources.GetObject("btnExcluir.Image"), System.Drawing.Image)
        Me.btnExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btnSalvar
        '
        Me.btnSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSalvar.Image = CType(resources.GetObject("btnSalvar.Image"), System.Drawing.Image)
        Me.btnSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(23, 22)
        '
        'btnCancelar
        '
        Me.btnCancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btnAjuda
        '
        Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(23, 22)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'gpxCabecalho
        '
        Me.gpxCabecalho.Controls.Add(Me.lblFilial)
        Me.gpxCabecalho.Controls.Add(Me.lblTabela)
        Me.gpxCabecalho.Controls.Add(Me.Label6)
        Me.gpxCabecalho.Controls.Add(Me.txtTabela)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Controls.Add(Me.txtFilial)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1348, 74)
        Me.gpxCabecalho.TabIndex = 264
        Me.gpxCabecalho.TabStop = False
        '
        'lblFilial
        '
        Me.lblFilial.AutoSize = True
        Me.lblFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilial.Location = New System.Drawing.Point(240, 19)
        Me.lblFilial.Name = "lblFilial"
        Me.lblFilial.Size = New System.Drawing.Size(84, 13)
        Me.lblFilial.TabIndex = 70
        Me.lblFilial.Tag = "DS_FILIAL"
        Me.lblFilial.Text = "Nome da Filial"
        '
        'lblTabela
        '
        Me.lblTabela.AutoSize = True
        Me.lblTabela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabela.Location = New System.Drawing.Point(240, 42)
        Me.lblTabela.Name = "lblTabela"
        Me.lblTabela.Size = New System.Drawing.Size(147, 13)
        Me.lblTabela.TabIndex = 69
        Me.lblTabela.Tag = "DS_TABELA_PRECO"
        Me.lblTabela.Text = "Nome da tabela de preço"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(82, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Tabela"
        '
        'txtTabela
        '
        Me.txtTabela.BackColor = System.Drawing.SystemColors.Window
        Me.txtTabela.Enabled = False
        Me.txtTabela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabela.Location = New System.Drawing.Point(144, 38)
        Me.txtTabela.Name = "txtTabela"
        Me.txtTabela.Size = New System.Drawing.Size(90, 21)
        Me.txtTabela.TabIndex = 2
        Me.txtTabela.Tag = "CD_TABELA_PRECO"
        Me.txtTabela.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(95, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Filial"
        '
        'txtFilial
        '
        Me.txtFilial.BackColor = System.Drawing.SystemColors.Window
        Me.txtFilial.Enabled = False
        Me.txtFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilial.Location = New System.Drawing.Point(144, 14)
        Me.txtFilial.Name = "txtFilial"
        Me.txtFilial.Size = New System.Drawing.Size(90, 21)
        Me.txtFilial.TabIndex = 1
        Me.txtFilial.Tag = "CD_FILIAL"
        Me.txtFilial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlItem
        '
        Me.pnlItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlItem.AutoScroll = True
        Me.pnlItem.Controls.Add(Me.Label4)
        Me.pnlItem.Controls.Add(Me.txtItem)
        Me.pnlItem.Controls.Add(Me.cmbTipoBandeira)
        Me.pnlItem.Controls.Add(Me.Label12)
        Me.pnlItem.Controls.Add(Me.lblTipoNavio)
        Me.pnlItem.Controls.Add(Me.lbkTipoNavio)
        Me.pnlItem.Controls.Add(Me.txtTipoNavio)
        Me.pnlItem.Controls.Add(Me.btnTipoNavio)
        Me.pnlItem.Controls.Add(Me.txtGRTFinal)
        Me.pnlItem.Controls.Add(Me.Label1)
        Me.pnlItem.Controls.Add(Me.txtGRTInicial)
        Me.pnlItem.Controls.Add(Me.lblServico)
        Me.pnlItem.Controls.Add(Me.txtValor)
        Me.pnlItem.Controls.Add(Me.Label2)
        Me.pnlItem.Controls.Add(Me.Label3)
        Me.pnlItem.Controls.Add(Me.lbkDescricaoServico)
        Me.pnlItem.Controls.Add(Me.txtServico)
        Me.pnlItem.Controls.Add(Me.btnServico)
        Me.pnlItem.Location = New System.Drawing.Point(0, 105)
        Me.pnlItem.Name = "pnlItem"
        Me.pnlItem.Size = New System.Drawing.Size(1348, 158)
        Me.pnlItem.TabIndex = 265
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(148, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 378
        Me.Label4.Text = "Item"
        '
        'txtItem
        '
        Me.txtItem.Enabled = False
        Me.txtItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItem.Location = New System.Drawing.Point(192, 7)
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(60, 21)
        Me.txtItem.TabIndex = 377
        Me.txtItem.Tag = "CD_ITEM"
        Me.txtItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbTipoBandeira
        '
        Me.cmbTipoBandeira.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoBandeira.FormattingEnabled = True
        Me.cmbTipoBandeira.Items.AddRange(New Object() {"Nacional", "Internacional"})
        Me.cmbTipoBandeira.Location = New System.Drawing.Point(192, 103)
        Me.cmbTipoBandeira.Name = "cmbTipoBandeira"
        Me.cmbTipoBandeira.Size = New System.Drawing.Size(121, 21)
        Me.cmbTipoBandeira.TabIndex = 376
        Me.cmbTipoBandeira.Tag = "X_TIPO_BANDEIRA"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(93, 106)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 375
        Me.Label12.Tag = ""
        Me.Label12.Text = "Tipo Bandeira"
        '
        'lblTipoNavio
        '
        Me.lblTipoNavio.AutoSize = True
        Me.lblTipoNavio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoNavio.Location = New System.Drawing.Point(287, 83)
        Me.lblTipoNavio.Name = "lblTipoNavio"
        Me.lblTipoNavio.Size = New System.Drawing.Size(132, 13)
        Me.lblTipoNavio.TabIndex = 374
        Me.lblTipoNavio.Tag = "DS_PRATICAGEM_TIPO_NAVIO"
        Me.lblTipoNavio.Text = "Nome do tipo do Navio"
        '
        'lbkTipoNavio
        '
        Me.lbkTipoNavio.AutoSize = True
        Me.lbkTipoNavio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkTipoNavio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbkTipoNavio.Location = New System.Drawing.Point(90, 83)
        Me.lbkTipoNavio.Name = "lbkTipoNavio"
        Me.lbkTipoNavio.Size = New System.Drawing.Size(87, 13)
        Me.lbkTipoNavio.TabIndex = 373
        Me.lbkTipoNavio.Text = "Tipo do Navio"
        '
        'txtTipoNavio
        '
        Me.txtTipoNavio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoNavio.Location = New System.Drawing.Point(192, 79)
        Me.txtTipoNavio.MaxLength = 9
        Me.txtTipoNavio.Name = "txtTipoNavio"
        Me.txtTipoNavio.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoNavio.TabIndex = 371
        Me.txtTipoNavio.Tag = "CD_PRATICAGEM_TIPO_NAVIO"
        Me.txtTipoNavio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnTipoNavio
        '
        Me.btnTipoNavio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoNavio.Location = New System.Drawing.Point(252, 78)
        Me.btnTipoNavio.Name = "btnTipoNavio"
        Me.btnTipoNavio.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoNavio.TabIndex = 372
        Me.btnTipoNavio.Tag = ""
        Me.btnTipoNavio.Text = "..."
        Me.btnTipoNavio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoNavio.UseVisualStyleBackColor = True
        '
        'txtGRTFinal
        '
        Me.txtGRTFinal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtGRTFinal.Location = New System.Drawing.Point(329, 55)
        Me.txtGRTFinal.MaxLength = 9
        Me.txtGRTFinal.Name = "txtGRTFinal"
        Me.txtGRTFinal.Size = New System.Drawing.Size(85, 21)
        Me.txtGRTFinal.TabIndex = 370
        Me.txtGRTFinal.Tag = "VL_GRT_FINAL"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(290, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 369
        Me.Label1.Text = "Até"
        '
        'txtGRTInicial
        '
        Me.txtGRTInicial.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtGRTInicial.Location = New System.Drawing.Point(192, 55)
        Me.txtGRTInicial.MaxLength = 9
        Me.txtGRTInicial.Name = "txtGRTInicial"
        Me.txtGRTInicial.Size = New System.Drawing.Size(85, 21)
        Me.txtGRTInicial.TabIndex = 368
        Me.txtGRTInicial.Tag = "VL_GRT_INICIAL"
        '
        'lblServico
        '
        Me.lblServico.AutoSize = True
        Me.lblServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServico.Location = New System.Drawing.Point(287, 35)
        Me.lblServico.Name = "lblServico"
        Me.lblServico.Size = New System.Drawing.Size(101, 13)
        Me.lblServico.TabIndex = 367
        Me.lblServico.Tag = "DS_MATERIAL"
        Me.lblServico.Text = "Nome de Serviço"
        '
        'txtValor
        '
        Me.txtValor.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtValor.Location = New System.Drawing.Point(192, 127)
        Me.txtValor.MaxLength = 9
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(130, 21)
        Me.txtValor.TabIndex = 357
        Me.txtValor.Tag = "VL_VALOR"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(141, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 358
        Me.Label2.Text = "Valor"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(144, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 352
        Me.Label3.Text = "GRT"
        '
        'lbkDescricaoServico
        '
        Me.lbkDescricaoServico.AutoSize = True
        Me.lbkDescricaoServico.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkDescricaoServico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbkDescricaoServico.Location = New System.Drawing.Point(127, 35)
        Me.lbkDescricaoServico.Name = "lbkDescricaoServico"
        Me.lbkDescricaoServico.Size = New System.Drawing.Size(50, 13)
        Me.lbkDescricaoServico.TabIndex = 349
        Me.lbkDescricaoServico.Text = "Serviço"
        '
        'txtServico
        '
        Me.txtServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServico.Location = New System.Drawing.Point(192, 31)
        Me.txtServico.MaxLength = 9
        Me.txtServico.Name = "txtServico"
        Me.txtServico.Size = New System.Drawing.Size(60, 21)
        Me.txtServico.TabIndex = 347
        Me.txtServico.Tag = "CD_MATERIAL"
        Me.txtServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnServico
        '
        Me.btnServico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnServico.Location = New System.Drawing.Point(252, 30)
        Me.btnServico.Name = "btnServico"
        Me.btnServico.Size = New System.Drawing.Size(25, 23)
        Me.btnServico.TabIndex = 348
        Me.btnServico.Tag = ""
        Me.btnServico.Text = "..."
        Me.btnServico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnServico.UseVisualStyleBackColor = True
        '
        'dgvDetalhamento
        '
        Me.dgvDetalhamento.AllowUserToAddRows = False
        Me.dgvDetalhamento.AllowUserToDeleteRows = False
        Me.dgvDetalhamento.AllowUserToOrderColumns = True
        Me.dgvDetalhamento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDetalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvDetalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.VL_GRT_INICIAL, Me.VL_GRT_FINAL, Me.DS_PRATICAGEM_TIPO_NAVIO, Me.DS_TIPO_BANDEIRA, Me.VL_VALOR})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 259)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1348, 422)
        Me.dgvDetalhamento.TabIndex = 266
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL.HeaderText = "Cód. Serviço"
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 75
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Serviço"
        Me.DS_MATERIAL.MinimumWidth = 300
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'VL_GRT_INICIAL
        '
        Me.VL_GRT_INICIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_GRT_INICIAL.DataPropertyName = "VL_GRT_INICIAL"
        Me.VL_GRT_INICIAL.HeaderText = "GRT Inicio"
        Me.VL_GRT_INICIAL.MinimumWidth = 120
        Me.VL_GRT_INICIAL.Name = "VL_GRT_INICIAL"
        Me.VL_GRT_INICIAL.Width = 120
        '
        'VL_GRT_FINAL
        '
        Me.VL_GRT_FINAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_GRT_FINAL.DataPropertyName = "VL_GRT_FINAL"
        Me.VL_GRT_FINAL.HeaderText = "GRT Fim"
        Me.VL_GRT_FINAL.MinimumWidth = 120
        Me.VL_GRT_FINAL.Name = "VL_GRT_FINAL"
        Me.VL_GRT_FINAL.ReadOnly = True
        Me.VL_GRT_FINAL.Width = 120
        '
        'DS_PRATICAGEM_TIPO_NAVIO
        '
        Me.DS_PRATICAGEM_TIPO_NAVIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_PRATICAGEM_TIPO_NAVIO.DataPropertyName = "DS_PRATICAGEM_TIPO_NAVIO"
        Me.DS_PRATICAGEM_TIPO_NAVIO.HeaderText = "Tipo Navio"
        Me.DS_PRATICAGEM_TIPO_NAVIO.MinimumWidth = 200
        Me.DS_PRATICAGEM_TIPO_NAVIO.Name = "DS_PRATICAGEM_TIPO_NAVIO"
        Me.DS_PRATICAGEM_TIPO_NAVIO.ReadOnly = True
        Me.DS_PRATICAGEM_TIPO_NAVIO.Width = 200
        '
        'DS_TIPO_BANDEIRA
        '
        Me.DS_TIPO_BANDEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TIPO_BANDEIRA.DataPropertyName = "DS_TIPO_BANDEIRA"
        Me.DS_TIPO_BANDEIRA.HeaderText = "Tipo Bandeira"
        Me.DS_TIPO_BANDEIRA.MinimumWidth = 200
        Me.DS_TIPO_BANDEIRA.Name = "DS_TIPO_BANDEIRA"
        Me.DS_TIPO_BANDEIRA.ReadOnly = True
        Me.DS_TIPO_BANDEIRA.Width = 200
        '
        'VL_VALOR
        '
        Me.VL_VALOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VALOR.DataPropertyName = "VL_VALOR"
        Me.VL_VALOR.HeaderText = "Valor"
        Me.VL_VALOR.MinimumWidth = 120
        Me.VL_VALOR.Name = "VL_VALOR"
        Me.VL_VALOR.ReadOnly = True
        Me.VL_VALOR.Width = 120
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
        'frmTabelaPrecosPraticagemManobra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1348, 681)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.pnlItem)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmTabelaPrecosPraticagemManobra"
        Me.Text = "Tabela de Preço - Detalhamento - Manobra"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.pnlItem.ResumeLayout(False)
        Me.pnlItem.PerformLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAjuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents gpxCabecalho As GroupBox
    Friend WithEvents lblTabela As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtTabela As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtFilial As TextBox
    Friend WithEvents lblFilial As Label
    Friend WithEvents pnlItem As Panel
    Friend WithEvents lblServico As Label
    Friend WithEvents txtValor As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lbkDescricaoServico As Label
    Friend WithEvents txtServico As TextBox
    Friend WithEvents btnServico As Button
    Friend WithEvents lblTipoNavio As Label
    Friend WithEvents lbkTipoNavio As Label
    Friend WithEvents txtTipoNavio As TextBox
    Friend WithEvents btnTipoNavio As Button
    Friend WithEvents txtGRTFinal As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtGRTInicial As TextBox
    Friend WithEvents cmbTipoBandeira As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtItem As TextBox
    Friend WithEvents dgvDetalhamento As DataGridView
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_GRT_INICIAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_GRT_FINAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_PRATICAGEM_TIPO_NAVIO As DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPO_BANDEIRA As DataGridViewTextBoxColumn
    Friend WithEvents VL_VALOR As DataGridViewTextBoxColumn
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
End Class
