<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPraticagemPlanoManutencaoProdutos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPraticagemPlanoManutencaoProdutos))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtItemServico = New System.Windows.Forms.TextBox()
        Me.lblPlano = New System.Windows.Forms.Label()
        Me.lblServico = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtServico = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPlano = New System.Windows.Forms.TextBox()
        Me.pnlProdutos = New System.Windows.Forms.Panel()
        Me.lblAlmoxarifado = New System.Windows.Forms.Label()
        Me.btnAlmoxarifado = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.cmbTipoCalculo = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblProduto = New System.Windows.Forms.Label()
        Me.txtObservacao = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtAlmoxarifado = New System.Windows.Forms.TextBox()
        Me.lbkAlmoxarifado = New System.Windows.Forms.Label()
        Me.txtValorTotal = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtValorCusto = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtQuantidade = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtProduto = New System.Windows.Forms.TextBox()
        Me.btnProduto = New System.Windows.Forms.Button()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM_PRODUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ABREVIATURA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBSERVACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ATUALIZACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.pnlProdutos.SuspendLayout()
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
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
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
        Me.gpxCabecalho.Controls.Add(Me.Label3)
        Me.gpxCabecalho.Controls.Add(Me.txtItemServico)
        Me.gpxCabecalho.Controls.Add(Me.lblPlano)
        Me.gpxCabecalho.Controls.Add(Me.lblServico)
        Me.gpxCabecalho.Controls.Add(Me.Label6)
        Me.gpxCabecalho.Controls.Add(Me.txtServico)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Controls.Add(Me.txtPlano)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1348, 96)
        Me.gpxCabecalho.TabIndex = 264
        Me.gpxCabecalho.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(92, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 72
        Me.Label3.Text = "Item"
        '
        'txtItemServico
        '
        Me.txtItemServico.BackColor = System.Drawing.SystemColors.Window
        Me.txtItemServico.Enabled = False
        Me.txtItemServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemServico.Location = New System.Drawing.Point(144, 38)
        Me.txtItemServico.Name = "txtItemServico"
        Me.txtItemServico.Size = New System.Drawing.Size(90, 21)
        Me.txtItemServico.TabIndex = 71
        Me.txtItemServico.Tag = "CD_ITEM_SERVICO"
        Me.txtItemServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPlano
        '
        Me.lblPlano.AutoSize = True
        Me.lblPlano.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlano.Location = New System.Drawing.Point(240, 19)
        Me.lblPlano.Name = "lblPlano"
        Me.lblPlano.Size = New System.Drawing.Size(113, 13)
        Me.lblPlano.TabIndex = 70
        Me.lblPlano.Tag = "DS_PRATICAGEM_PLANO_MANUTENCAO"
        Me.lblPlano.Text = "Descrição do plano"
        '
        'lblServico
        '
        Me.lblServico.AutoSize = True
        Me.lblServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServico.Location = New System.Drawing.Point(240, 66)
        Me.lblServico.Name = "lblServico"
        Me.lblServico.Size = New System.Drawing.Size(101, 13)
        Me.lblServico.TabIndex = 69
        Me.lblServico.Tag = "DS_MATERIAL"
        Me.lblServico.Text = "Nome do Serviço"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(78, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Serviço"
        '
        'txtServico
        '
        Me.txtServico.BackColor = System.Drawing.SystemColors.Window
        Me.txtServico.Enabled = False
        Me.txtServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServico.Location = New System.Drawing.Point(144, 62)
        Me.txtServico.Name = "txtServico"
        Me.txtServico.Size = New System.Drawing.Size(90, 21)
        Me.txtServico.TabIndex = 2
        Me.txtServico.Tag = "CD_MATERIAL"
        Me.txtServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(89, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Plano"
        '
        'txtPlano
        '
        Me.txtPlano.BackColor = System.Drawing.SystemColors.Window
        Me.txtPlano.Enabled = False
        Me.txtPlano.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlano.Location = New System.Drawing.Point(144, 14)
        Me.txtPlano.Name = "txtPlano"
        Me.txtPlano.Size = New System.Drawing.Size(90, 21)
        Me.txtPlano.TabIndex = 1
        Me.txtPlano.Tag = "CD_PRATICAGEM_PLANO_MANUTENCAO"
        Me.txtPlano.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlProdutos
        '
        Me.pnlProdutos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlProdutos.AutoScroll = True
        Me.pnlProdutos.Controls.Add(Me.lblAlmoxarifado)
        Me.pnlProdutos.Controls.Add(Me.btnAlmoxarifado)
        Me.pnlProdutos.Controls.Add(Me.Label1)
        Me.pnlProdutos.Controls.Add(Me.txtItem)
        Me.pnlProdutos.Controls.Add(Me.cmbTipoCalculo)
        Me.pnlProdutos.Controls.Add(Me.Label10)
        Me.pnlProdutos.Controls.Add(Me.lblProduto)
        Me.pnlProdutos.Controls.Add(Me.txtObservacao)
        Me.pnlProdutos.Controls.Add(Me.Label24)
        Me.pnlProdutos.Controls.Add(Me.txtAlmoxarifado)
        Me.pnlProdutos.Controls.Add(Me.lbkAlmoxarifado)
        Me.pnlProdutos.Controls.Add(Me.txtValorTotal)
        Me.pnlProdutos.Controls.Add(Me.Label2)
        Me.pnlProdutos.Controls.Add(Me.txtValorCusto)
        Me.pnlProdutos.Controls.Add(Me.Label4)
        Me.pnlProdutos.Controls.Add(Me.txtQuantidade)
        Me.pnlProdutos.Controls.Add(Me.Label5)
        Me.pnlProdutos.Controls.Add(Me.Label25)
        Me.pnlProdutos.Controls.Add(Me.txtProduto)
        Me.pnlProdutos.Controls.Add(Me.btnProduto)
        Me.pnlProdutos.Location = New System.Drawing.Point(0, 127)
        Me.pnlProdutos.Name = "pnlProdutos"
        Me.pnlProdutos.Size = New System.Drawing.Size(1348, 235)
        Me.pnlProdutos.TabIndex = 265
        '
        'lblAlmoxarifado
        '
        Me.lblAlmoxarifado.AutoSize = True
        Me.lblAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAlmoxarifado.Location = New System.Drawing.Point(287, 158)
        Me.lblAlmoxarifado.Name = "lblAlmoxarifado"
        Me.lblAlmoxarifado.Size = New System.Drawing.Size(135, 13)
        Me.lblAlmoxarifado.TabIndex = 372
        Me.lblAlmoxarifado.Tag = "DS_ALMOXARIFADO"
        Me.lblAlmoxarifado.Text = "Nome do Almoxarifado"
        '
        'btnAlmoxarifado
        '
        Me.btnAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAlmoxarifado.Location = New System.Drawing.Point(252, 152)
        Me.btnAlmoxarifado.Name = "btnAlmoxarifado"
        Me.btnAlmoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btnAlmoxarifado.TabIndex = 371
        Me.btnAlmoxarifado.Tag = ""
        Me.btnAlmoxarifado.Text = "..."
        Me.btnAlmoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAlmoxarifado.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(148, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 370
        Me.Label1.Text = "Item"
        '
        'txtItem
        '
        Me.txtItem.Enabled = False
        Me.txtItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItem.Location = New System.Drawing.Point(192, 7)
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(60, 21)
        Me.txtItem.TabIndex = 369
        Me.txtItem.Tag = "CD_ITEM_PRODUTO"
        Me.txtItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbTipoCalculo
        '
        Me.cmbTipoCalculo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoCalculo.FormattingEnabled = True
        Me.cmbTipoCalculo.Items.AddRange(New Object() {"Informado", "Última Compra", "Custo Médio"})
        Me.cmbTipoCalculo.Location = New System.Drawing.Point(192, 79)
        Me.cmbTipoCalculo.Name = "cmbTipoCalculo"
        Me.cmbTipoCalculo.Size = New System.Drawing.Size(130, 21)
        Me.cmbTipoCalculo.TabIndex = 264
        Me.cmbTipoCalculo.Tag = "X_CALCULO_CUSTO"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(113, 83)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 263
        Me.Label10.Tag = ""
        Me.Label10.Text = "Tipo Cálculo"
        '
        'lblProduto
        '
        Me.lblProduto.AutoSize = True
        Me.lblProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblProduto.Location = New System.Drawing.Point(287, 35)
        Me.lblProduto.Name = "lblProduto"
        Me.lblProduto.Size = New System.Drawing.Size(104, 13)
        Me.lblProduto.TabIndex = 367
        Me.lblProduto.Tag = "DS_MATERIAL"
        Me.lblProduto.Text = "Nome do Produto"
        '
        'txtObservacao
        '
        Me.txtObservacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacao.Location = New System.Drawing.Point(192, 177)
        Me.txtObservacao.MaxLength = 200
        Me.txtObservacao.Multiline = True
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(613, 46)
        Me.txtObservacao.TabIndex = 365
        Me.txtObservacao.Tag = "DS_OBSERVACAO"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(107, 177)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 366
        Me.Label24.Tag = ""
        Me.Label24.Text = "Observações"
        '
        'txtAlmoxarifado
        '
        Me.txtAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtAlmoxarifado.Location = New System.Drawing.Point(192, 153)
        Me.txtAlmoxarifado.MaxLength = 9
        Me.txtAlmoxarifado.Name = "txtAlmoxarifado"
        Me.txtAlmoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txtAlmoxarifado.TabIndex = 359
        Me.txtAlmoxarifado.Tag = "CD_ALMOXARIFADO"
        '
        'lbkAlmoxarifado
        '
        Me.lbkAlmoxarifado.AutoSize = True
        Me.lbkAlmoxarifado.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbkAlmoxarifado.Location = New System.Drawing.Point(107, 156)
        Me.lbkAlmoxarifado.Name = "lbkAlmoxarifado"
        Me.lbkAlmoxarifado.Size = New System.Drawing.Size(70, 13)
        Me.lbkAlmoxarifado.TabIndex = 360
        Me.lbkAlmoxarifado.Text = "Almoxarifado"
        '
        'txtValorTotal
        '
        Me.txtValorTotal.Enabled = False
        Me.txtValorTotal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtValorTotal.Location = New System.Drawing.Point(192, 129)
        Me.txtValorTotal.MaxLength = 9
        Me.txtValorTotal.Name = "txtValorTotal"
        Me.txtValorTotal.Size = New System.Drawing.Size(85, 21)
        Me.txtValorTotal.TabIndex = 357
        Me.txtValorTotal.Tag = "VL_TOTAL"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(131, 132)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 358
        Me.Label2.Text = "Vl. Total"
        '
        'txtValorCusto
        '
        Me.txtValorCusto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtValorCusto.Location = New System.Drawing.Point(192, 105)
        Me.txtValorCusto.MaxLength = 9
        Me.txtValorCusto.Name = "txtValorCusto"
        Me.txtValorCusto.Size = New System.Drawing.Size(85, 21)
        Me.txtValorCusto.TabIndex = 355
        Me.txtValorCusto.Tag = "VL_CUSTO"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(127, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 356
        Me.Label4.Text = "Vl. Custo"
        '
        'txtQuantidade
        '
        Me.txtQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtQuantidade.Location = New System.Drawing.Point(192, 55)
        Me.txtQuantidade.MaxLength = 9
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(85, 21)
        Me.txtQuantidade.TabIndex = 353
        Me.txtQuantidade.Tag = "NR_QUANTIDADE"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(105, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 354
        Me.Label5.Text = "Quantidade"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(125, 35)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(52, 13)
        Me.Label25.TabIndex = 349
        Me.Label25.Text = "Produto"
        '
        'txtProduto
        '
        Me.txtProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProduto.Location = New System.Drawing.Point(192, 31)
        Me.txtProduto.MaxLength = 9
        Me.txtProduto.Name = "txtProduto"
        Me.txtProduto.Size = New System.Drawing.Size(60, 21)
        Me.txtProduto.TabIndex = 347
        Me.txtProduto.Tag = "CD_MATERIAL"
        Me.txtProduto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnProduto
        '
        Me.btnProduto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProduto.Location = New System.Drawing.Point(252, 30)
        Me.btnProduto.Name = "btnProduto"
        Me.btnProduto.Size = New System.Drawing.Size(25, 23)
        Me.btnProduto.TabIndex = 348
        Me.btnProduto.Tag = ""
        Me.btnProduto.Text = "..."
        Me.btnProduto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnProduto.UseVisualStyleBackColor = True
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
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM_PRODUTO, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.DS_ABREVIATURA, Me.NR_QUANTIDADE, Me.VL_CUSTO, Me.VL_TOTAL, Me.DS_OBSERVACAO, Me.DT_ATUALIZACAO})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 361)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1348, 319)
        Me.dgvDetalhamento.TabIndex = 266
        '
        'CD_ITEM_PRODUTO
        '
        Me.CD_ITEM_PRODUTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_PRODUTO.DataPropertyName = "CD_ITEM_PRODUTO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_PRODUTO.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM_PRODUTO.FillWeight = 47.70442!
        Me.CD_ITEM_PRODUTO.HeaderText = "Item"
        Me.CD_ITEM_PRODUTO.Name = "CD_ITEM_PRODUTO"
        Me.CD_ITEM_PRODUTO.Width = 40
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL.HeaderText = "Cód. Produto"
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 75
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.MinimumWidth = 300
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.Width = 300
        '
        'DS_ABREVIATURA
        '
        Me.DS_ABREVIATURA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ABREVIATURA.DataPropertyName = "DS_ABREVIATURA"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DS_ABREVIATURA.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_ABREVIATURA.FillWeight = 129.813!
        Me.DS_ABREVIATURA.HeaderText = "UM"
        Me.DS_ABREVIATURA.MinimumWidth = 30
        Me.DS_ABREVIATURA.Name = "DS_ABREVIATURA"
        Me.DS_ABREVIATURA.Width = 30
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.MinimumWidth = 120
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 120
        '
        'VL_CUSTO
        '
        Me.VL_CUSTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO.DataPropertyName = "VL_CUSTO"
        Me.VL_CUSTO.HeaderText = "Valor Unitário"
        Me.VL_CUSTO.MinimumWidth = 120
        Me.VL_CUSTO.Name = "VL_CUSTO"
        Me.VL_CUSTO.ReadOnly = True
        Me.VL_CUSTO.Width = 120
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        Me.VL_TOTAL.HeaderText = "Valor Total"
        Me.VL_TOTAL.MinimumWidth = 120
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        Me.VL_TOTAL.Width = 120
        '
        'DS_OBSERVACAO
        '
        Me.DS_OBSERVACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_OBSERVACAO.DataPropertyName = "DS_OBSERVACAO"
        Me.DS_OBSERVACAO.HeaderText = "Observação"
        Me.DS_OBSERVACAO.MinimumWidth = 200
        Me.DS_OBSERVACAO.Name = "DS_OBSERVACAO"
        Me.DS_OBSERVACAO.ReadOnly = True
        '
        'DT_ATUALIZACAO
        '
        Me.DT_ATUALIZACAO.DataPropertyName = "DT_ATUALIZACAO"
        Me.DT_ATUALIZACAO.HeaderText = "Data Atualização"
        Me.DT_ATUALIZACAO.Name = "DT_ATUALIZACAO"
        Me.DT_ATUALIZACAO.Visible = False
        Me.DT_ATUALIZACAO.Width = 113
        '
        'frmPraticagemPlanoManutencaoProdutos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1348, 681)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.pnlProdutos)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmPraticagemPlanoManutencaoProdutos"
        Me.Text = "Plano de Manutenção - Serviços - Produtos Utilizados"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.pnlProdutos.ResumeLayout(False)
        Me.pnlProdutos.PerformLayout()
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
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents gpxCabecalho As System.Windows.Forms.GroupBox
    Friend WithEvents lblPlano As System.Windows.Forms.Label
    Friend WithEvents lblServico As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtServico As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPlano As System.Windows.Forms.TextBox
    Friend WithEvents pnlProdutos As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents cmbTipoCalculo As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblProduto As System.Windows.Forms.Label
    Friend WithEvents txtObservacao As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtAlmoxarifado As System.Windows.Forms.TextBox
    Friend WithEvents lbkAlmoxarifado As System.Windows.Forms.Label
    Friend WithEvents txtValorTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtValorCusto As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtProduto As System.Windows.Forms.TextBox
    Friend WithEvents btnProduto As System.Windows.Forms.Button
    Friend WithEvents btnAlmoxarifado As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtItemServico As System.Windows.Forms.TextBox
    Friend WithEvents dgvDetalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents lblAlmoxarifado As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_ITEM_PRODUTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_ABREVIATURA As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBSERVACAO As DataGridViewTextBoxColumn
    Friend WithEvents DT_ATUALIZACAO As DataGridViewTextBoxColumn
End Class
