Partial Class frm_DCe
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_DCe))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.btnCopiar = New System.Windows.Forms.ToolStripButton()
        Me.btnDetalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnDetalhamentoItens = New System.Windows.Forms.ToolStripMenuItem()
        Me.PessoasAutorizadasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDCeDetalhes = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnDCeVizualizarXml = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDCe = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnCancelaDCe = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.edVlTotalDCe = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.edNrItens = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtStatusDCE = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.edStatus = New System.Windows.Forms.TextBox()
        Me.txtDtEmissao = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtSerieDCe = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblSerie = New System.Windows.Forms.Label()
        Me.btnSerieDCe = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbTipoTransporte = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblTransportador = New System.Windows.Forms.Label()
        Me.btnTransportador = New System.Windows.Forms.Button()
        Me.txtTransportador = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtChaveDce = New System.Windows.Forms.TextBox()
        Me.txtDocumento = New System.Windows.Forms.TextBox()
        Me.lblModelo = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.btnCliente = New System.Windows.Forms.Button()
        Me.lkb_Cliente = New System.Windows.Forms.LinkLabel()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.lblCod = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOBS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnPesquisar, Me.btnImprimir, Me.separador2, Me.btnSalvar, Me.btnCancelar, Me.btnCopiar, Me.btnDetalhamento, Me.separador3, Me.btnDCeDetalhes, Me.btnInformacao, Me.separador4, Me.btnDCe, Me.ToolStripSeparator2, Me.btnCancelaDCe, Me.ToolStripSeparator1})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(914, 25)
        Me.bar_Menu.TabIndex = 1
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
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
        'btnPesquisar
        '
        Me.btnPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
        Me.btnPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btnImprimir
        '
        Me.btnImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImprimir.Image = CType(resources.GetObject("btnImprimir.Image"), System.Drawing.Image)
        Me.btnImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btnImprimir.Text = "Imprimir Romaneio"
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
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
        'btnCopiar
        '
        Me.btnCopiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCopiar.Image = CType(resources.GetObject("btnCopiar.Image"), System.Drawing.Image)
        Me.btnCopiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCopiar.Name = "btnCopiar"
        Me.btnCopiar.Size = New System.Drawing.Size(23, 22)
        Me.btnCopiar.ToolTipText = "Copiar Registro Atual"
        '
        'btnDetalhamento
        '
        Me.btnDetalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDetalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnDetalhamentoItens, Me.PessoasAutorizadasToolStripMenuItem})
        Me.btnDetalhamento.Image = CType(resources.GetObject("btnDetalhamento.Image"), System.Drawing.Image)
        Me.btnDetalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDetalhamento.Name = "btnDetalhamento"
        Me.btnDetalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btnDetalhamento.Text = "Detalhamento"
        '
        'btnDetalhamentoItens
        '
        Me.btnDetalhamentoItens.Name = "btnDetalhamentoItens"
        Me.btnDetalhamentoItens.Size = New System.Drawing.Size(193, 22)
        Me.btnDetalhamentoItens.Text = "Detalhamento de Itens"
        '
        'PessoasAutorizadasToolStripMenuItem
        '
        Me.PessoasAutorizadasToolStripMenuItem.Name = "PessoasAutorizadasToolStripMenuItem"
        Me.PessoasAutorizadasToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.PessoasAutorizadasToolStripMenuItem.Text = "Pessoas Autorizadas"
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btnDCeDetalhes
        '
        Me.btnDCeDetalhes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDCeDetalhes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnDCeVizualizarXml})
        Me.btnDCeDetalhes.Image = CType(resources.GetObject("btnDCeDetalhes.Image"), System.Drawing.Image)
        Me.btnDCeDetalhes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDCeDetalhes.Name = "btnDCeDetalhes"
        Me.btnDCeDetalhes.Size = New System.Drawing.Size(29, 22)
        Me.btnDCeDetalhes.ToolTipText = "Detalhamento"
        '
        'btnDCeVizualizarXml
        '
        Me.btnDCeVizualizarXml.Name = "btnDCeVizualizarXml"
        Me.btnDCeVizualizarXml.Size = New System.Drawing.Size(180, 22)
        Me.btnDCeVizualizarXml.Text = "DC-e Visualizar XML"
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        Me.btnInformacao.Text = "ToolStripButton4"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btnDCe
        '
        Me.btnDCe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDCe.Image = CType(resources.GetObject("btnDCe.Image"), System.Drawing.Image)
        Me.btnDCe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDCe.Name = "btnDCe"
        Me.btnDCe.Size = New System.Drawing.Size(23, 22)
        Me.btnDCe.ToolTipText = "Transmitir Declaração de Conteúdo Eletrônica"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnCancelaDCe
        '
        Me.btnCancelaDCe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCancelaDCe.Image = CType(resources.GetObject("btnCancelaDCe.Image"), System.Drawing.Image)
        Me.btnCancelaDCe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelaDCe.Name = "btnCancelaDCe"
        Me.btnCancelaDCe.Size = New System.Drawing.Size(23, 22)
        Me.btnCancelaDCe.ToolTipText = "Cancelar DC-e"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.edVlTotalDCe)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.edNrItens)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 377)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(914, 63)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Valores Totais do Lançamento"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(100, 17)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(46, 13)
        Me.Label25.TabIndex = 98
        Me.Label25.Text = "Vl. Total"
        '
        'edVlTotalDCe
        '
        Me.edVlTotalDCe.BackColor = System.Drawing.SystemColors.Window
        Me.edVlTotalDCe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edVlTotalDCe.Location = New System.Drawing.Point(36, 33)
        Me.edVlTotalDCe.Name = "edVlTotalDCe"
        Me.edVlTotalDCe.ReadOnly = True
        Me.edVlTotalDCe.Size = New System.Drawing.Size(110, 21)
        Me.edVlTotalDCe.TabIndex = 18
        Me.edVlTotalDCe.Text = "0,00"
        Me.edVlTotalDCe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(16, 17)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(17, 13)
        Me.Label27.TabIndex = 86
        Me.Label27.Text = "IT"
        '
        'edNrItens
        '
        Me.edNrItens.BackColor = System.Drawing.SystemColors.Window
        Me.edNrItens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edNrItens.Location = New System.Drawing.Point(4, 33)
        Me.edNrItens.Name = "edNrItens"
        Me.edNrItens.ReadOnly = True
        Me.edNrItens.Size = New System.Drawing.Size(29, 21)
        Me.edNrItens.TabIndex = 14
        Me.edNrItens.Text = "0"
        Me.edNrItens.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.txtStatusDCE)
        Me.pnl_Principal.Controls.Add(Me.Label32)
        Me.pnl_Principal.Controls.Add(Me.lblStatus)
        Me.pnl_Principal.Controls.Add(Me.edStatus)
        Me.pnl_Principal.Controls.Add(Me.txtDtEmissao)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Controls.Add(Me.txtSerieDCe)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.lblSerie)
        Me.pnl_Principal.Controls.Add(Me.btnSerieDCe)
        Me.pnl_Principal.Controls.Add(Me.Label7)
        Me.pnl_Principal.Controls.Add(Me.cmbTipoTransporte)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.lblTransportador)
        Me.pnl_Principal.Controls.Add(Me.btnTransportador)
        Me.pnl_Principal.Controls.Add(Me.txtTransportador)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.txtChaveDce)
        Me.pnl_Principal.Controls.Add(Me.txtDocumento)
        Me.pnl_Principal.Controls.Add(Me.lblModelo)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.txtCliente)
        Me.pnl_Principal.Controls.Add(Me.lblCliente)
        Me.pnl_Principal.Controls.Add(Me.btnCliente)
        Me.pnl_Principal.Controls.Add(Me.lkb_Cliente)
        Me.pnl_Principal.Controls.Add(Me.txtCodigo)
        Me.pnl_Principal.Controls.Add(Me.lblCod)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.txtOBS)
        Me.pnl_Principal.Controls.Add(Me.Label2)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(914, 352)
        Me.pnl_Principal.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(83, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 326
        Me.Label5.Text = "Status"
        '
        'txtStatusDCE
        '
        Me.txtStatusDCE.Enabled = False
        Me.txtStatusDCE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatusDCE.Location = New System.Drawing.Point(137, 221)
        Me.txtStatusDCE.Name = "txtStatusDCE"
        Me.txtStatusDCE.ReadOnly = True
        Me.txtStatusDCE.Size = New System.Drawing.Size(421, 21)
        Me.txtStatusDCE.TabIndex = 13
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(56, 225)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(65, 13)
        Me.Label32.TabIndex = 325
        Me.Label32.Text = "Status DC-e"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(223, 129)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(51, 13)
        Me.lblStatus.TabIndex = 322
        Me.lblStatus.Text = "STATUS"
        '
        'edStatus
        '
        Me.edStatus.Enabled = False
        Me.edStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edStatus.Location = New System.Drawing.Point(137, 125)
        Me.edStatus.Name = "edStatus"
        Me.edStatus.ReadOnly = True
        Me.edStatus.Size = New System.Drawing.Size(85, 21)
        Me.edStatus.TabIndex = 8
        Me.edStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDtEmissao
        '
        Me.txtDtEmissao.Enabled = False
        Me.txtDtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtEmissao.Location = New System.Drawing.Point(137, 78)
        Me.txtDtEmissao.Name = "txtDtEmissao"
        Me.txtDtEmissao.ReadOnly = True
        Me.txtDtEmissao.Size = New System.Drawing.Size(85, 21)
        Me.txtDtEmissao.TabIndex = 6
        Me.txtDtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(48, 83)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 13)
        Me.Label15.TabIndex = 320
        Me.Label15.Text = "Data Emissão"
        '
        'txtSerieDCe
        '
        Me.txtSerieDCe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerieDCe.Location = New System.Drawing.Point(137, 54)
        Me.txtSerieDCe.Name = "txtSerieDCe"
        Me.txtSerieDCe.Size = New System.Drawing.Size(60, 21)
        Me.txtSerieDCe.TabIndex = 4
        Me.txtSerieDCe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(53, 58)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 13)
        Me.Label10.TabIndex = 318
        Me.Label10.Text = "Série DC-e"
        '
        'lblSerie
        '
        Me.lblSerie.AutoSize = True
        Me.lblSerie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerie.Location = New System.Drawing.Point(225, 58)
        Me.lblSerie.Margin = New System.Windows.Forms.Padding(3, 0, 30, 0)
        Me.lblSerie.Name = "lblSerie"
        Me.lblSerie.Size = New System.Drawing.Size(63, 13)
        Me.lblSerie.TabIndex = 317
        Me.lblSerie.Text = "SERIE DCE"
        '
        'btnSerieDCe
        '
        Me.btnSerieDCe.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSerieDCe.Location = New System.Drawing.Point(197, 53)
        Me.btnSerieDCe.Name = "btnSerieDCe"
        Me.btnSerieDCe.Size = New System.Drawing.Size(25, 23)
        Me.btnSerieDCe.TabIndex = 5
        Me.btnSerieDCe.TabStop = False
        Me.btnSerieDCe.Text = "..."
        Me.btnSerieDCe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSerieDCe.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(23, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(98, 13)
        Me.Label7.TabIndex = 314
        Me.Label7.Tag = "tag_vldesconto"
        Me.Label7.Text = "Tipo de Transporte"
        '
        'cmbTipoTransporte
        '
        Me.cmbTipoTransporte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoTransporte.FormattingEnabled = True
        Me.cmbTipoTransporte.Items.AddRange(New Object() {"0 - Transporte pelos correios", "1 - Transporte por conta própria", "2 - Transporte por empresa transportadora"})
        Me.cmbTipoTransporte.Location = New System.Drawing.Point(137, 173)
        Me.cmbTipoTransporte.Name = "cmbTipoTransporte"
        Me.cmbTipoTransporte.Size = New System.Drawing.Size(211, 21)
        Me.cmbTipoTransporte.TabIndex = 11
        Me.cmbTipoTransporte.Tag = "tag_tipo_cte"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(45, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 13)
        Me.Label6.TabIndex = 313
        Me.Label6.Tag = "tag_vldesconto"
        Me.Label6.Text = "Transportador"
        '
        'lblTransportador
        '
        Me.lblTransportador.AutoSize = True
        Me.lblTransportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransportador.Location = New System.Drawing.Point(223, 154)
        Me.lblTransportador.Name = "lblTransportador"
        Me.lblTransportador.Size = New System.Drawing.Size(106, 13)
        Me.lblTransportador.TabIndex = 312
        Me.lblTransportador.Text = "TRANSPORTADOR"
        '
        'btnTransportador
        '
        Me.btnTransportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTransportador.Location = New System.Drawing.Point(197, 148)
        Me.btnTransportador.Name = "btnTransportador"
        Me.btnTransportador.Size = New System.Drawing.Size(25, 23)
        Me.btnTransportador.TabIndex = 10
        Me.btnTransportador.Text = "..."
        Me.btnTransportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTransportador.UseVisualStyleBackColor = True
        '
        'txtTransportador
        '
        Me.txtTransportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTransportador.Location = New System.Drawing.Point(137, 149)
        Me.txtTransportador.Name = "txtTransportador"
        Me.txtTransportador.Size = New System.Drawing.Size(60, 21)
        Me.txtTransportador.TabIndex = 9
        Me.txtTransportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(56, 200)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 308
        Me.Label3.Text = "Chave DC-e"
        '
        'txtChaveDce
        '
        Me.txtChaveDce.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChaveDce.Location = New System.Drawing.Point(137, 197)
        Me.txtChaveDce.MaxLength = 9
        Me.txtChaveDce.Name = "txtChaveDce"
        Me.txtChaveDce.ReadOnly = True
        Me.txtChaveDce.Size = New System.Drawing.Size(421, 21)
        Me.txtChaveDce.TabIndex = 12
        '
        'txtDocumento
        '
        Me.txtDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDocumento.Location = New System.Drawing.Point(137, 101)
        Me.txtDocumento.MaxLength = 9
        Me.txtDocumento.Name = "txtDocumento"
        Me.txtDocumento.ReadOnly = True
        Me.txtDocumento.Size = New System.Drawing.Size(85, 21)
        Me.txtDocumento.TabIndex = 7
        '
        'lblModelo
        '
        Me.lblModelo.AutoSize = True
        Me.lblModelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModelo.Location = New System.Drawing.Point(225, 104)
        Me.lblModelo.Name = "lblModelo"
        Me.lblModelo.Size = New System.Drawing.Size(21, 13)
        Me.lblModelo.TabIndex = 305
        Me.lblModelo.Text = "99"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(60, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 306
        Me.Label4.Text = "Documento"
        '
        'txtCliente
        '
        Me.txtCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCliente.Location = New System.Drawing.Point(137, 30)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(60, 21)
        Me.txtCliente.TabIndex = 2
        Me.txtCliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCliente.Location = New System.Drawing.Point(225, 34)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(51, 13)
        Me.lblCliente.TabIndex = 302
        Me.lblCliente.Text = "CLIENTE"
        '
        'btnCliente
        '
        Me.btnCliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCliente.Location = New System.Drawing.Point(197, 29)
        Me.btnCliente.Name = "btnCliente"
        Me.btnCliente.Size = New System.Drawing.Size(25, 23)
        Me.btnCliente.TabIndex = 3
        Me.btnCliente.TabStop = False
        Me.btnCliente.Text = "..."
        Me.btnCliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCliente.UseVisualStyleBackColor = True
        '
        'lkb_Cliente
        '
        Me.lkb_Cliente.AutoSize = True
        Me.lkb_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Cliente.LinkColor = System.Drawing.Color.Black
        Me.lkb_Cliente.Location = New System.Drawing.Point(73, 35)
        Me.lkb_Cliente.Name = "lkb_Cliente"
        Me.lkb_Cliente.Size = New System.Drawing.Size(46, 13)
        Me.lkb_Cliente.TabIndex = 303
        Me.lkb_Cliente.TabStop = True
        Me.lkb_Cliente.Text = "Cliente"
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(137, 6)
        Me.txtCodigo.MaxLength = 9
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigo.TabIndex = 1
        '
        'lblCod
        '
        Me.lblCod.AutoSize = True
        Me.lblCod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCod.Location = New System.Drawing.Point(203, 10)
        Me.lblCod.Name = "lblCod"
        Me.lblCod.Size = New System.Drawing.Size(42, 13)
        Me.lblCod.TabIndex = 2
        Me.lblCod.Text = "00000"
        Me.lblCod.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(44, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Lançamento"
        '
        'txtOBS
        '
        Me.txtOBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOBS.Location = New System.Drawing.Point(137, 245)
        Me.txtOBS.Multiline = True
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOBS.Size = New System.Drawing.Size(728, 100)
        Me.txtOBS.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(51, 245)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "Observações"
        '
        'frm_DCe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(914, 440)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frm_DCe"
        Me.Text = "Declaração de Conteúdo Eletrônica DC-e "
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
