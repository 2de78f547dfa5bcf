Imports System.Windows.Forms
Imports MRG.Controls.UI

Partial Class frmProjecaoCustosReceitas
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjecaoCustosReceitas))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir_Multiplo = New System.Windows.Forms.ToolStripButton()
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
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.edVlTotal = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblID = New System.Windows.Forms.Label()
        Me.edLancamento = New System.Windows.Forms.TextBox()
        Me.lbkEntidade = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.edEntidade = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CENTRO_CUSTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CENTRO_CUSTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_GERENCIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONTA_GERENCIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PERCENTUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txtOBS = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.txtNrPercentual = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.lblColaborador = New System.Windows.Forms.Label()
        Me.lbkColaborador = New System.Windows.Forms.LinkLabel()
        Me.txtColaborador = New System.Windows.Forms.TextBox()
        Me.btnColaborador = New System.Windows.Forms.Button()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.txtObra = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblObra = New System.Windows.Forms.Label()
        Me.btnObra = New System.Windows.Forms.Button()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.txtVeiculo = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnVeiculo = New System.Windows.Forms.Button()
        Me.lblVeiculo = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.txtCentroCusto = New System.Windows.Forms.TextBox()
        Me.lblCentroCusto = New System.Windows.Forms.Label()
        Me.btnCentroDeCusto = New System.Windows.Forms.Button()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.txtContaGerencial = New System.Windows.Forms.TextBox()
        Me.btnContaGerencial = New System.Windows.Forms.Button()
        Me.lblContaGerencial = New System.Windows.Forms.Label()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stStatus = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.edTotalDesdobramento = New System.Windows.Forms.TextBox()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.edTotalVlDesdobrado = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.edTotalQuantidade = New System.Windows.Forms.TextBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_GerarDesdobramentoOrigem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtVlCusto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.stStatus.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        'bar_Menu
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.btn_Excluir_Multiplo, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1345, 25)
        Me.bar_Menu.TabIndex = 1
        'btn_Novo
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        'btn_Editar
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        'btn_Excluir
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        'btn_Excluir_Multiplo
        Me.btn_Excluir_Multiplo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir_Multiplo.Image = CType(resources.GetObject("btn_Excluir_Multiplo.Image"), System.Drawing.Image)
        Me.btn_Excluir_Multiplo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir_Multiplo.Name = "btn_Excluir_Multiplo"
        Me.btn_Excluir_Multiplo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir_Multiplo.Text = "Excluir Todos"
        'separador1
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        'btn_Pesquisar
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        'btn_Imprimir
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        'separador2
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        'btn_Salvar
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        'btn_Cancelar
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        'separador3
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        'btn_Ajuda
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        'btn_Informacao
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
        'separador4
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        'btn_Sair
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        'Loading
        Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(1318, 1)
        Me.Loading.LoadingCircleControl.Name = "Loading"
        Me.Loading.LoadingCircleControl.NumberSpoke = 24
        Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
        Me.Loading.LoadingCircleControl.RotationSpeed = 100
        Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 22)
        Me.Loading.LoadingCircleControl.SpokeThickness = 4
        Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Me.Loading.LoadingCircleControl.TabIndex = 1
        Me.Loading.LoadingCircleControl.Text = "Aguarde Carregando..."
        Me.Loading.LoadingCircleControl.Visible = False
        Me.Loading.Name = "Loading"
        Me.Loading.Size = New System.Drawing.Size(26, 22)
        Me.Loading.Text = "Aguarde Carregando..."
        Me.Loading.Visible = False
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.edVlTotal)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.lblID)
        Me.GroupBox1.Controls.Add(Me.edLancamento)
        Me.GroupBox1.Controls.Add(Me.lbkEntidade)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.edEntidade)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1345, 89)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        'edVlTotal
        Me.edVlTotal.BackColor = System.Drawing.SystemColors.Window
        Me.edVlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edVlTotal.Location = New System.Drawing.Point(211, 63)
        Me.edVlTotal.Name = "edVlTotal"
        Me.edVlTotal.Size = New System.Drawing.Size(100, 21)
        Me.edVlTotal.TabIndex = 71
        Me.edVlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(128, 69)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 13)
        Me.Label11.TabIndex = 70
        Me.Label11.Text = "Valor Total"
        'lblID
        Me.lblID.AutoSize = True
        Me.lblID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblID.Location = New System.Drawing.Point(277, 18)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(42, 13)
        Me.lblID.TabIndex = 68
        Me.lblID.Text = "00000"
        'edLancamento
        Me.edLancamento.BackColor = System.Drawing.SystemColors.Window
        Me.edLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edLancamento.Location = New System.Drawing.Point(211, 14)
        Me.edLancamento.Name = "edLancamento"
        Me.edLancamento.Size = New System.Drawing.Size(60, 21)
        Me.edLancamento.TabIndex = 67
        Me.edLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lbkEntidade
        Me.lbkEntidade.AutoSize = True
        Me.lbkEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbkEntidade.Location = New System.Drawing.Point(277, 42)
        Me.lbkEntidade.Name = "lbkEntidade"
        Me.lbkEntidade.Size = New System.Drawing.Size(62, 13)
        Me.lbkEntidade.TabIndex = 55
        Me.lbkEntidade.Text = "ENTIDADE"
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(137, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Entidade"
        'edEntidade
        Me.edEntidade.BackColor = System.Drawing.SystemColors.Window
        Me.edEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edEntidade.Location = New System.Drawing.Point(211, 38)
        Me.edEntidade.Name = "edEntidade"
        Me.edEntidade.Size = New System.Drawing.Size(60, 21)
        Me.edEntidade.TabIndex = 45
        Me.edEntidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(148, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Código"
        'pnl_Principal
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.dgv_Detalhamento)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel19)
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.StatusStrip1)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 114)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1345, 593)
        Me.pnl_Principal.TabIndex = 24
        'dgv_Detalhamento
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_CENTRO_CUSTO, Me.DS_CENTRO_CUSTO, Me.CD_CONTA_GERENCIAL, Me.DS_CONTA_GERENCIAL, Me.NR_PERCENTUAL, Me.VL_CUSTO, Me.CD_ID})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 277)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1345, 316)
        Me.dgv_Detalhamento.TabIndex = 13
        'CD_ITEM
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        'CD_CENTRO_CUSTO
        Me.CD_CENTRO_CUSTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CENTRO_CUSTO.DataPropertyName = "CD_CENTRO_CUSTO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CENTRO_CUSTO.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_CENTRO_CUSTO.HeaderText = "Cód."
        Me.CD_CENTRO_CUSTO.Name = "CD_CENTRO_CUSTO"
        Me.CD_CENTRO_CUSTO.Width = 40
        'DS_CENTRO_CUSTO
        Me.DS_CENTRO_CUSTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CENTRO_CUSTO.DataPropertyName = "DS_CENTRO_CUSTO"
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DS_CENTRO_CUSTO.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_CENTRO_CUSTO.FillWeight = 129.813!
        Me.DS_CENTRO_CUSTO.HeaderText = "Centro de Custo"
        Me.DS_CENTRO_CUSTO.Name = "DS_CENTRO_CUSTO"
        'CD_CONTA_GERENCIAL
        Me.CD_CONTA_GERENCIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTA_GERENCIAL.DataPropertyName = "CD_CONTA_GERENCIAL"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONTA_GERENCIAL.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_CONTA_GERENCIAL.HeaderText = "Cód."
        Me.CD_CONTA_GERENCIAL.Name = "CD_CONTA_GERENCIAL"
        Me.CD_CONTA_GERENCIAL.Width = 50
        'DS_CONTA_GERENCIAL
        Me.DS_CONTA_GERENCIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTA_GERENCIAL.DataPropertyName = "DS_CONTA_GERENCIAL"
        Me.DS_CONTA_GERENCIAL.HeaderText = "Conta Gerencial"
        Me.DS_CONTA_GERENCIAL.Name = "DS_CONTA_GERENCIAL"
        Me.DS_CONTA_GERENCIAL.Width = 420
        'NR_PERCENTUAL
        Me.NR_PERCENTUAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PERCENTUAL.DataPropertyName = "VL_PERCENTUAL"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.NR_PERCENTUAL.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_PERCENTUAL.FillWeight = 77.7769!
        Me.NR_PERCENTUAL.HeaderText = "Percentual"
        Me.NR_PERCENTUAL.Name = "NR_PERCENTUAL"
        'VL_CUSTO
        Me.VL_CUSTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO.DataPropertyName = "VL_CUSTO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.VL_CUSTO.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_CUSTO.HeaderText = "Vl. Custo"
        Me.VL_CUSTO.Name = "VL_CUSTO"
        Me.VL_CUSTO.Visible = False
        'CD_ID
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 64
        'Panel6
        Me.Panel6.Controls.Add(Me.txtOBS)
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 220)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1345, 57)
        Me.Panel6.TabIndex = 11
        'txtOBS
        Me.txtOBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOBS.Location = New System.Drawing.Point(211, 3)
        Me.txtOBS.MaxLength = 600
        Me.txtOBS.Multiline = True
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOBS.Size = New System.Drawing.Size(700, 50)
        Me.txtOBS.TabIndex = 15
        Me.txtOBS.Tag = "tag_obs"
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(121, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 127
        Me.Label5.Tag = "tag_obs"
        Me.Label5.Text = "Complemento"
        'Panel8
        Me.Panel8.Controls.Add(Me.txtNrPercentual)
        Me.Panel8.Controls.Add(Me.Label9)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 196)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1345, 24)
        Me.Panel8.TabIndex = 9
        'txtNrPercentual
        Me.txtNrPercentual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNrPercentual.Location = New System.Drawing.Point(211, 3)
        Me.txtNrPercentual.Name = "txtNrPercentual"
        Me.txtNrPercentual.Size = New System.Drawing.Size(86, 21)
        Me.txtNrPercentual.TabIndex = 13
        Me.txtNrPercentual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(125, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 13)
        Me.Label9.TabIndex = 56
        Me.Label9.Text = "Percentual"
        'Panel16
        Me.Panel16.Controls.Add(Me.lblColaborador)
        Me.Panel16.Controls.Add(Me.lbkColaborador)
        Me.Panel16.Controls.Add(Me.txtColaborador)
        Me.Panel16.Controls.Add(Me.btnColaborador)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 148)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1345, 24)
        Me.Panel16.TabIndex = 12
        Me.Panel16.Tag = "tag_Colaborador"
        'lblColaborador
        Me.lblColaborador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColaborador.Location = New System.Drawing.Point(302, 6)
        Me.lblColaborador.Name = "lblColaborador"
        Me.lblColaborador.Size = New System.Drawing.Size(200, 13)
        Me.lblColaborador.TabIndex = 274
        Me.lblColaborador.Text = "COLABORADOR"
        'lbkColaborador
        Me.lbkColaborador.AutoSize = True
        Me.lbkColaborador.LinkColor = System.Drawing.Color.Black
        Me.lbkColaborador.Location = New System.Drawing.Point(128, 4)
        Me.lbkColaborador.Name = "lbkColaborador"
        Me.lbkColaborador.Size = New System.Drawing.Size(64, 13)
        Me.lbkColaborador.TabIndex = 273
        Me.lbkColaborador.TabStop = True
        Me.lbkColaborador.Text = "Colaborador"
        'txtColaborador
        Me.txtColaborador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtColaborador.Location = New System.Drawing.Point(211, 3)
        Me.txtColaborador.Name = "txtColaborador"
        Me.txtColaborador.Size = New System.Drawing.Size(60, 21)
        Me.txtColaborador.TabIndex = 8
        Me.txtColaborador.Tag = "tag_Colaborador"
        Me.txtColaborador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'btnColaborador
        Me.btnColaborador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnColaborador.Location = New System.Drawing.Point(271, 2)
        Me.btnColaborador.Name = "btnColaborador"
        Me.btnColaborador.Size = New System.Drawing.Size(25, 23)
        Me.btnColaborador.TabIndex = 9
        Me.btnColaborador.TabStop = False
        Me.btnColaborador.Tag = "tag_Colaborador"
        Me.btnColaborador.Text = "..."
        Me.btnColaborador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnColaborador.UseVisualStyleBackColor = True
        'Panel17
        Me.Panel17.Controls.Add(Me.txtObra)
        Me.Panel17.Controls.Add(Me.Label17)
        Me.Panel17.Controls.Add(Me.lblObra)
        Me.Panel17.Controls.Add(Me.btnObra)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 124)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1345, 24)
        Me.Panel17.TabIndex = 5
        Me.Panel17.Tag = "tag_Obra"
        'txtObra
        Me.txtObra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObra.Location = New System.Drawing.Point(211, 3)
        Me.txtObra.Name = "txtObra"
        Me.txtObra.Size = New System.Drawing.Size(60, 21)
        Me.txtObra.TabIndex = 8
        Me.txtObra.Tag = "tag_Obra"
        Me.txtObra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(162, 7)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(31, 13)
        Me.Label17.TabIndex = 272
        Me.Label17.Tag = "tag_Obra"
        Me.Label17.Text = "Obra"
        'lblObra
        Me.lblObra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObra.Location = New System.Drawing.Point(298, 7)
        Me.lblObra.Name = "lblObra"
        Me.lblObra.Size = New System.Drawing.Size(200, 13)
        Me.lblObra.TabIndex = 271
        Me.lblObra.Text = "OBRA"
        'btnObra
        Me.btnObra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnObra.Location = New System.Drawing.Point(271, 2)
        Me.btnObra.Name = "btnObra"
        Me.btnObra.Size = New System.Drawing.Size(25, 23)
        Me.btnObra.TabIndex = 9
        Me.btnObra.TabStop = False
        Me.btnObra.Tag = "tag_Obra"
        Me.btnObra.Text = "..."
        Me.btnObra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnObra.UseVisualStyleBackColor = True
        'Panel18
        Me.Panel18.Controls.Add(Me.txtVeiculo)
        Me.Panel18.Controls.Add(Me.Label19)
        Me.Panel18.Controls.Add(Me.btnVeiculo)
        Me.Panel18.Controls.Add(Me.lblVeiculo)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 100)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1345, 24)
        Me.Panel18.TabIndex = 4
        Me.Panel18.Tag = "tag_veiculo"
        'txtVeiculo
        Me.txtVeiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVeiculo.Location = New System.Drawing.Point(211, 3)
        Me.txtVeiculo.Name = "txtVeiculo"
        Me.txtVeiculo.Size = New System.Drawing.Size(60, 21)
        Me.txtVeiculo.TabIndex = 6
        Me.txtVeiculo.Tag = "tag_veiculo"
        Me.txtVeiculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(153, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 13)
        Me.Label19.TabIndex = 130
        Me.Label19.Tag = "tag_veiculo"
        Me.Label19.Text = "Veículo"
        'btnVeiculo
        Me.btnVeiculo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVeiculo.Location = New System.Drawing.Point(271, 2)
        Me.btnVeiculo.Name = "btnVeiculo"
        Me.btnVeiculo.Size = New System.Drawing.Size(25, 23)
        Me.btnVeiculo.TabIndex = 7
        Me.btnVeiculo.TabStop = False
        Me.btnVeiculo.Tag = "tag_veiculo"
        Me.btnVeiculo.Text = "..."
        Me.btnVeiculo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnVeiculo.UseVisualStyleBackColor = True
        'lblVeiculo
        Me.lblVeiculo.AutoSize = True
        Me.lblVeiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVeiculo.Location = New System.Drawing.Point(298, 6)
        Me.lblVeiculo.Name = "lblVeiculo"
        Me.lblVeiculo.Size = New System.Drawing.Size(54, 13)
        Me.lblVeiculo.TabIndex = 131
        Me.lblVeiculo.Text = "VEICULO"
        'Panel19
        Me.Panel19.Controls.Add(Me.LinkLabel2)
        Me.Panel19.Controls.Add(Me.txtCentroCusto)
        Me.Panel19.Controls.Add(Me.lblCentroCusto)
        Me.Panel19.Controls.Add(Me.btnCentroDeCusto)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 76)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(1345, 24)
        Me.Panel19.TabIndex = 3
        'LinkLabel2
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel2.Location = New System.Drawing.Point(42, 7)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(146, 13)
        Me.LinkLabel2.TabIndex = 286
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Centro de Custo/Receita"
        'txtCentroCusto
        Me.txtCentroCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCentroCusto.Location = New System.Drawing.Point(211, 3)
        Me.txtCentroCusto.Name = "txtCentroCusto"
        Me.txtCentroCusto.Size = New System.Drawing.Size(60, 21)
        Me.txtCentroCusto.TabIndex = 4
        Me.txtCentroCusto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblCentroCusto
        Me.lblCentroCusto.AutoSize = True
        Me.lblCentroCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCentroCusto.Location = New System.Drawing.Point(298, 7)
        Me.lblCentroCusto.Name = "lblCentroCusto"
        Me.lblCentroCusto.Size = New System.Drawing.Size(146, 13)
        Me.lblCentroCusto.TabIndex = 7
        Me.lblCentroCusto.Text = "Centro de Custo/Receita"
        Me.lblCentroCusto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'btnCentroDeCusto
        Me.btnCentroDeCusto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCentroDeCusto.Location = New System.Drawing.Point(271, 2)
        Me.btnCentroDeCusto.Name = "btnCentroDeCusto"
        Me.btnCentroDeCusto.Size = New System.Drawing.Size(25, 23)
        Me.btnCentroDeCusto.TabIndex = 5
        Me.btnCentroDeCusto.Text = "..."
        Me.btnCentroDeCusto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCentroDeCusto.UseVisualStyleBackColor = True
        'Panel20
        Me.Panel20.Controls.Add(Me.LinkLabel3)
        Me.Panel20.Controls.Add(Me.txtContaGerencial)
        Me.Panel20.Controls.Add(Me.btnContaGerencial)
        Me.Panel20.Controls.Add(Me.lblContaGerencial)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 52)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1345, 24)
        Me.Panel20.TabIndex = 2
        Me.Panel20.Tag = "tag_Conta_Gerencial"
        'LinkLabel3
        Me.LinkLabel3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel3.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel3.Location = New System.Drawing.Point(92, 8)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(101, 13)
        Me.LinkLabel3.TabIndex = 286
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Conta Gerencial"
        Me.LinkLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        'txtContaGerencial
        Me.txtContaGerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaGerencial.Location = New System.Drawing.Point(211, 3)
        Me.txtContaGerencial.Name = "txtContaGerencial"
        Me.txtContaGerencial.Size = New System.Drawing.Size(60, 21)
        Me.txtContaGerencial.TabIndex = 2
        Me.txtContaGerencial.Tag = "tag_Conta_Gerencial"
        Me.txtContaGerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'btnContaGerencial
        Me.btnContaGerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaGerencial.Location = New System.Drawing.Point(271, 2)
        Me.btnContaGerencial.Name = "btnContaGerencial"
        Me.btnContaGerencial.Size = New System.Drawing.Size(25, 23)
        Me.btnContaGerencial.TabIndex = 3
        Me.btnContaGerencial.TabStop = False
        Me.btnContaGerencial.Tag = "tag_Conta_Gerencial"
        Me.btnContaGerencial.Text = "..."
        Me.btnContaGerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaGerencial.UseVisualStyleBackColor = True
        'lblContaGerencial
        Me.lblContaGerencial.AutoSize = True
        Me.lblContaGerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaGerencial.Location = New System.Drawing.Point(298, 7)
        Me.lblContaGerencial.Name = "lblContaGerencial"
        Me.lblContaGerencial.Size = New System.Drawing.Size(108, 13)
        Me.lblContaGerencial.TabIndex = 4
        Me.lblContaGerencial.Text = "CONTA GERENCIAL"
        Me.lblContaGerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel21
        Me.Panel21.Controls.Add(Me.txtItem)
        Me.Panel21.Controls.Add(Me.Label23)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 22)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1345, 30)
        Me.Panel21.TabIndex = 1
        'txtItem
        Me.txtItem.BackColor = System.Drawing.SystemColors.Window
        Me.txtItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItem.Location = New System.Drawing.Point(211, 9)
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(60, 21)
        Me.txtItem.TabIndex = 1
        Me.txtItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(158, 12)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(35, 13)
        Me.Label23.TabIndex = 29
        Me.Label23.Text = "Item"
        'StatusStrip1
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.lblDtCadastro, Me.ToolStripStatusLabel3, Me.lblUsuario, Me.ToolStripStatusLabel5, Me.lblDtAtualizacao, Me.ToolStripStatusLabel7, Me.lblUsuarioAt})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1345, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        'ToolStripStatusLabel1
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(93, 17)
        Me.ToolStripStatusLabel1.Text = "Cadastrado em: "
        'lblDtCadastro
        Me.lblDtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblDtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lblDtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtCadastro.Name = "lblDtCadastro"
        Me.lblDtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lblDtCadastro.Text = "99/99/9999 00:00:00"
        Me.lblDtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ToolStripStatusLabel3
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(31, 17)
        Me.ToolStripStatusLabel3.Text = " por "
        'lblUsuario
        Me.lblUsuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(111, 17)
        Me.lblUsuario.Text = "Usuário Cadastrou"
        'ToolStripStatusLabel5
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(92, 17)
        Me.ToolStripStatusLabel5.Text = " Atualizado em: "
        'lblDtAtualizacao
        Me.lblDtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtAtualizacao.Name = "lblDtAtualizacao"
        Me.lblDtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lblDtAtualizacao.Text = "99/99/9999 00:00:0000"
        'ToolStripStatusLabel7
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(31, 17)
        Me.ToolStripStatusLabel7.Text = " por "
        'lblUsuarioAt
        Me.lblUsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuarioAt.Name = "lblUsuarioAt"
        Me.lblUsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lblUsuarioAt.Text = "Usuário Atualizou"
        'stStatus
        Me.stStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.stStatus.Location = New System.Drawing.Point(0, 766)
        Me.stStatus.Name = "stStatus"
        Me.stStatus.Size = New System.Drawing.Size(1345, 22)
        Me.stStatus.TabIndex = 84
        Me.stStatus.Text = "StatusStrip2"
        'st_Status
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.edTotalDesdobramento)
        Me.GroupBox3.Controls.Add(Me.StatusStrip2)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.edTotalVlDesdobrado)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.edTotalQuantidade)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 676)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1345, 90)
        Me.GroupBox3.TabIndex = 85
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Valores Totais"
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(99, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 85
        Me.Label2.Text = "% Desdobramento"
        'edTotalDesdobramento
        Me.edTotalDesdobramento.BackColor = System.Drawing.SystemColors.Window
        Me.edTotalDesdobramento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edTotalDesdobramento.Location = New System.Drawing.Point(96, 34)
        Me.edTotalDesdobramento.Name = "edTotalDesdobramento"
        Me.edTotalDesdobramento.Size = New System.Drawing.Size(95, 21)
        Me.edTotalDesdobramento.TabIndex = 84
        Me.edTotalDesdobramento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'StatusStrip2
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel4})
        Me.StatusStrip2.Location = New System.Drawing.Point(3, 65)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(1339, 22)
        Me.StatusStrip2.TabIndex = 83
        Me.StatusStrip2.Text = "StatusStrip2"
        'ToolStripStatusLabel4
        Me.ToolStripStatusLabel4.AutoSize = False
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(500, 17)
        Me.ToolStripStatusLabel4.Text = "Status"
        Me.ToolStripStatusLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(212, 18)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 13)
        Me.Label25.TabIndex = 82
        Me.Label25.Text = "VL. Total Desdobrado"
        Me.Label25.Visible = False
        'edTotalVlDesdobrado
        Me.edTotalVlDesdobrado.BackColor = System.Drawing.SystemColors.Window
        Me.edTotalVlDesdobrado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edTotalVlDesdobrado.Location = New System.Drawing.Point(196, 34)
        Me.edTotalVlDesdobrado.Name = "edTotalVlDesdobrado"
        Me.edTotalVlDesdobrado.Size = New System.Drawing.Size(128, 21)
        Me.edTotalVlDesdobrado.TabIndex = 1
        Me.edTotalVlDesdobrado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.edTotalVlDesdobrado.Visible = False
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(30, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 13)
        Me.Label18.TabIndex = 70
        Me.Label18.Text = "Quantidade"
        'edTotalQuantidade
        Me.edTotalQuantidade.BackColor = System.Drawing.SystemColors.Window
        Me.edTotalQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edTotalQuantidade.Location = New System.Drawing.Point(7, 34)
        Me.edTotalQuantidade.Name = "edTotalQuantidade"
        Me.edTotalQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.edTotalQuantidade.TabIndex = 0
        Me.edTotalQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'ToolStripMenuItem1
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(315, 6)
        'ToolStripMenuItem2
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(315, 6)
        'btn_GerarDesdobramentoOrigem
        Me.btn_GerarDesdobramentoOrigem.Enabled = False
        Me.btn_GerarDesdobramentoOrigem.Name = "btn_GerarDesdobramentoOrigem"
        Me.btn_GerarDesdobramentoOrigem.Size = New System.Drawing.Size(318, 22)
        Me.btn_GerarDesdobramentoOrigem.Text = "Gerar Desdobramento de Acordo com Origem"
        'Panel1
        Me.Panel1.Controls.Add(Me.txtVlCusto)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 172)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1345, 24)
        Me.Panel1.TabIndex = 57
        'txtVlCusto
        Me.txtVlCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlCusto.Location = New System.Drawing.Point(211, 3)
        Me.txtVlCusto.Name = "txtVlCusto"
        Me.txtVlCusto.Size = New System.Drawing.Size(86, 21)
        Me.txtVlCusto.TabIndex = 13
        Me.txtVlCusto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(157, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "Valor"
        'frmProjecaoCustosReceitas
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1345, 788)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.stStatus)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmProjecaoCustosReceitas"
        Me.Text = "Projeção Desdobramento de Custos/Receitas"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.stStatus.ResumeLayout(False)
        Me.stStatus.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
