<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioEstoqueCdo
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioEstoqueCdo))
        Me.pnlFiltros = New System.Windows.Forms.Panel()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.txtSubGrupo = New System.Windows.Forms.TextBox()
        Me.lblSubGrupo = New System.Windows.Forms.Label()
        Me.BtnSubGrupo = New System.Windows.Forms.Button()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.pnl_Empresa = New System.Windows.Forms.Panel()
        Me.txtProduto = New System.Windows.Forms.TextBox()
        Me.lblProduto = New System.Windows.Forms.Label()
        Me.btnProduto = New System.Windows.Forms.Button()
        Me.lab_Empresa = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtRelatorio = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtLayout = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnl_DtFinal = New System.Windows.Forms.Panel()
        Me.cbxMes = New System.Windows.Forms.ComboBox()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.lab_DtFinal = New System.Windows.Forms.Label()
        Me.pnl_DtInicial = New System.Windows.Forms.Panel()
        Me.txtAno = New System.Windows.Forms.TextBox()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.pnlCabecalho = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.txtIndiceGrao = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txtArrozBeneficiado = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtSaldoAnteriorCascaTerceiro = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtSaldoAnteriorCascaProprio = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlFiltros.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Empresa.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnl_DtFinal.SuspendLayout()
        Me.pnl_DtInicial.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.pnlCabecalho.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFiltros
        '
        Me.pnlFiltros.Controls.Add(Me.pnl_Filial)
        Me.pnlFiltros.Controls.Add(Me.pnl_Empresa)
        Me.pnlFiltros.Location = New System.Drawing.Point(2, 258)
        Me.pnlFiltros.Name = "pnlFiltros"
        Me.pnlFiltros.Size = New System.Drawing.Size(800, 99)
        Me.pnlFiltros.TabIndex = 9
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.txtSubGrupo)
        Me.pnl_Filial.Controls.Add(Me.lblSubGrupo)
        Me.pnl_Filial.Controls.Add(Me.BtnSubGrupo)
        Me.pnl_Filial.Controls.Add(Me.lab_Filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 24)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(800, 24)
        Me.pnl_Filial.TabIndex = 15
        '
        'txtSubGrupo
        '
        Me.txtSubGrupo.Enabled = False
        Me.txtSubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubGrupo.Location = New System.Drawing.Point(272, 3)
        Me.txtSubGrupo.MaxLength = 6
        Me.txtSubGrupo.Name = "txtSubGrupo"
        Me.txtSubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txtSubGrupo.TabIndex = 4
        Me.txtSubGrupo.Tag = "CD_FILIAL"
        Me.txtSubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSubGrupo
        '
        Me.lblSubGrupo.AutoSize = True
        Me.lblSubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubGrupo.Location = New System.Drawing.Point(359, 7)
        Me.lblSubGrupo.Name = "lblSubGrupo"
        Me.lblSubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lblSubGrupo.TabIndex = 65
        Me.lblSubGrupo.Text = "SUBGRUPO"
        '
        'BtnSubGrupo
        '
        Me.BtnSubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSubGrupo.Location = New System.Drawing.Point(332, 2)
        Me.BtnSubGrupo.Name = "BtnSubGrupo"
        Me.BtnSubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.BtnSubGrupo.TabIndex = 5
        Me.BtnSubGrupo.TabStop = False
        Me.BtnSubGrupo.Text = "..."
        Me.BtnSubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnSubGrupo.UseVisualStyleBackColor = True
        '
        'lab_Filial
        '
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(202, 7)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(54, 13)
        Me.lab_Filial.TabIndex = 64
        Me.lab_Filial.Text = "SubGrupo"
        '
        'pnl_Empresa
        '
        Me.pnl_Empresa.Controls.Add(Me.txtProduto)
        Me.pnl_Empresa.Controls.Add(Me.lblProduto)
        Me.pnl_Empresa.Controls.Add(Me.btnProduto)
        Me.pnl_Empresa.Controls.Add(Me.lab_Empresa)
        Me.pnl_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Empresa.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Empresa.Name = "pnl_Empresa"
        Me.pnl_Empresa.Size = New System.Drawing.Size(800, 24)
        Me.pnl_Empresa.TabIndex = 14
        '
        'txtProduto
        '
        Me.txtProduto.Enabled = False
        Me.txtProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProduto.Location = New System.Drawing.Point(272, 3)
        Me.txtProduto.MaxLength = 6
        Me.txtProduto.Name = "txtProduto"
        Me.txtProduto.Size = New System.Drawing.Size(60, 21)
        Me.txtProduto.TabIndex = 2
        Me.txtProduto.Tag = ""
        Me.txtProduto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblProduto
        '
        Me.lblProduto.AutoSize = True
        Me.lblProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduto.Location = New System.Drawing.Point(359, 7)
        Me.lblProduto.Name = "lblProduto"
        Me.lblProduto.Size = New System.Drawing.Size(61, 13)
        Me.lblProduto.TabIndex = 61
        Me.lblProduto.Text = "PRODUTO"
        '
        'btnProduto
        '
        Me.btnProduto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProduto.Location = New System.Drawing.Point(332, 2)
        Me.btnProduto.Name = "btnProduto"
        Me.btnProduto.Size = New System.Drawing.Size(25, 23)
        Me.btnProduto.TabIndex = 3
        Me.btnProduto.TabStop = False
        Me.btnProduto.Text = "..."
        Me.btnProduto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnProduto.UseVisualStyleBackColor = True
        '
        'lab_Empresa
        '
        Me.lab_Empresa.AutoSize = True
        Me.lab_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Empresa.Location = New System.Drawing.Point(211, 7)
        Me.lab_Empresa.Name = "lab_Empresa"
        Me.lab_Empresa.Size = New System.Drawing.Size(45, 13)
        Me.lab_Empresa.TabIndex = 60
        Me.lab_Empresa.Text = "Produto"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Location = New System.Drawing.Point(-11, 233)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(811, 24)
        Me.Panel1.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, -3)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.Label10.Size = New System.Drawing.Size(796, 20)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtRelatorio)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(800, 24)
        Me.Panel3.TabIndex = 6
        '
        'txtRelatorio
        '
        Me.txtRelatorio.Enabled = False
        Me.txtRelatorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRelatorio.Location = New System.Drawing.Point(272, 3)
        Me.txtRelatorio.MaxLength = 10
        Me.txtRelatorio.Name = "txtRelatorio"
        Me.txtRelatorio.Size = New System.Drawing.Size(241, 21)
        Me.txtRelatorio.TabIndex = 1
        Me.txtRelatorio.Text = "Estoques do Período - CDO"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(209, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Relátorio"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtLayout)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(800, 24)
        Me.Panel2.TabIndex = 5
        '
        'txtLayout
        '
        Me.txtLayout.Enabled = False
        Me.txtLayout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLayout.Location = New System.Drawing.Point(272, 3)
        Me.txtLayout.MaxLength = 10
        Me.txtLayout.Name = "txtLayout"
        Me.txtLayout.Size = New System.Drawing.Size(241, 21)
        Me.txtLayout.TabIndex = 1
        Me.txtLayout.Text = "Estoques do Período - CDO"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(219, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "Layout"
        '
        'pnl_DtFinal
        '
        Me.pnl_DtFinal.Controls.Add(Me.cbxMes)
        Me.pnl_DtFinal.Controls.Add(Me.lab_DtInicial)
        Me.pnl_DtFinal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtFinal.Location = New System.Drawing.Point(0, 72)
        Me.pnl_DtFinal.Name = "pnl_DtFinal"
        Me.pnl_DtFinal.Size = New System.Drawing.Size(800, 24)
        Me.pnl_DtFinal.TabIndex = 4
        '
        'cbxMes
        '
        Me.cbxMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxMes.FormattingEnabled = True
        Me.cbxMes.Items.AddRange(New Object() {"Janeiro", "Fevereiro", "Março", "Abril", "Maio", "Junho", "Julho", "Agosto", "Setembro", "Outubro", "Novembro", "Dezembro"})
        Me.cbxMes.Location = New System.Drawing.Point(272, 3)
        Me.cbxMes.Name = "cbxMes"
        Me.cbxMes.Size = New System.Drawing.Size(86, 21)
        Me.cbxMes.TabIndex = 194
        Me.cbxMes.TabStop = False
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(233, 6)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(26, 13)
        Me.lab_DtInicial.TabIndex = 49
        Me.lab_DtInicial.Text = "Mês"
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(233, 6)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(26, 13)
        Me.lab_DtFinal.TabIndex = 50
        Me.lab_DtFinal.Text = "Ano"
        '
        'pnl_DtInicial
        '
        Me.pnl_DtInicial.Controls.Add(Me.txtAno)
        Me.pnl_DtInicial.Controls.Add(Me.lab_DtFinal)
        Me.pnl_DtInicial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtInicial.Location = New System.Drawing.Point(0, 48)
        Me.pnl_DtInicial.Name = "pnl_DtInicial"
        Me.pnl_DtInicial.Size = New System.Drawing.Size(800, 24)
        Me.pnl_DtInicial.TabIndex = 3
        '
        'txtAno
        '
        Me.txtAno.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAno.Location = New System.Drawing.Point(272, 3)
        Me.txtAno.MaxLength = 10
        Me.txtAno.Name = "txtAno"
        Me.txtAno.Size = New System.Drawing.Size(86, 21)
        Me.txtAno.TabIndex = 0
        Me.txtAno.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Executar, Me.ToolStripSeparator1, Me.btn_Informacao, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(802, 25)
        Me.bar_Menu.TabIndex = 6
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'pnlCabecalho
        '
        Me.pnlCabecalho.Controls.Add(Me.Panel7)
        Me.pnlCabecalho.Controls.Add(Me.Panel6)
        Me.pnlCabecalho.Controls.Add(Me.Panel5)
        Me.pnlCabecalho.Controls.Add(Me.Panel4)
        Me.pnlCabecalho.Controls.Add(Me.pnl_DtFinal)
        Me.pnlCabecalho.Controls.Add(Me.pnl_DtInicial)
        Me.pnlCabecalho.Controls.Add(Me.Panel2)
        Me.pnlCabecalho.Controls.Add(Me.Panel3)
        Me.pnlCabecalho.Location = New System.Drawing.Point(0, 26)
        Me.pnlCabecalho.Name = "pnlCabecalho"
        Me.pnlCabecalho.Size = New System.Drawing.Size(800, 203)
        Me.pnlCabecalho.TabIndex = 7
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txtIndiceGrao)
        Me.Panel7.Controls.Add(Me.Label6)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 168)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(800, 24)
        Me.Panel7.TabIndex = 10
        '
        'txtIndiceGrao
        '
        Me.txtIndiceGrao.Enabled = False
        Me.txtIndiceGrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIndiceGrao.Location = New System.Drawing.Point(272, 3)
        Me.txtIndiceGrao.MaxLength = 10
        Me.txtIndiceGrao.Name = "txtIndiceGrao"
        Me.txtIndiceGrao.Size = New System.Drawing.Size(133, 21)
        Me.txtIndiceGrao.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(170, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 13)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Valor Índice Grão"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtArrozBeneficiado)
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 144)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(800, 24)
        Me.Panel6.TabIndex = 9
        '
        'txtArrozBeneficiado
        '
        Me.txtArrozBeneficiado.Enabled = False
        Me.txtArrozBeneficiado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArrozBeneficiado.Location = New System.Drawing.Point(272, 3)
        Me.txtArrozBeneficiado.MaxLength = 10
        Me.txtArrozBeneficiado.Name = "txtArrozBeneficiado"
        Me.txtArrozBeneficiado.Size = New System.Drawing.Size(133, 21)
        Me.txtArrozBeneficiado.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(97, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(162, 13)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "Saldo Anterior Arroz Beneficiado"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtSaldoAnteriorCascaTerceiro)
        Me.Panel5.Controls.Add(Me.Label4)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 120)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(800, 24)
        Me.Panel5.TabIndex = 8
        '
        'txtSaldoAnteriorCascaTerceiro
        '
        Me.txtSaldoAnteriorCascaTerceiro.Enabled = False
        Me.txtSaldoAnteriorCascaTerceiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaldoAnteriorCascaTerceiro.Location = New System.Drawing.Point(272, 3)
        Me.txtSaldoAnteriorCascaTerceiro.MaxLength = 10
        Me.txtSaldoAnteriorCascaTerceiro.Name = "txtSaldoAnteriorCascaTerceiro"
        Me.txtSaldoAnteriorCascaTerceiro.Size = New System.Drawing.Size(133, 21)
        Me.txtSaldoAnteriorCascaTerceiro.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(64, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(195, 13)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "Saldo Anterior Arroz em Casca Terceiro"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtSaldoAnteriorCascaProprio)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 96)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(800, 24)
        Me.Panel4.TabIndex = 7
        '
        'txtSaldoAnteriorCascaProprio
        '
        Me.txtSaldoAnteriorCascaProprio.Enabled = False
        Me.txtSaldoAnteriorCascaProprio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaldoAnteriorCascaProprio.Location = New System.Drawing.Point(272, 3)
        Me.txtSaldoAnteriorCascaProprio.MaxLength = 10
        Me.txtSaldoAnteriorCascaProprio.Name = "txtSaldoAnteriorCascaProprio"
        Me.txtSaldoAnteriorCascaProprio.Size = New System.Drawing.Size(133, 21)
        Me.txtSaldoAnteriorCascaProprio.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(69, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(190, 13)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "Saldo Anterior Arroz em Casca Próprio"
        '
        'frmRelatorioEstoqueCdo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 394)
        Me.Controls.Add(Me.pnlFiltros)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.pnlCabecalho)
        Me.Name = "frmRelatorioEstoqueCdo"
        Me.Text = "Relatório Estoques do Período - CDO"
        Me.pnlFiltros.ResumeLayout(False)
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Empresa.ResumeLayout(False)
        Me.pnl_Empresa.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnl_DtFinal.ResumeLayout(False)
        Me.pnl_DtFinal.PerformLayout()
        Me.pnl_DtInicial.ResumeLayout(False)
        Me.pnl_DtInicial.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnlCabecalho.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlFiltros As System.Windows.Forms.Panel
    Friend WithEvents pnl_Filial As System.Windows.Forms.Panel
    Friend WithEvents txtSubGrupo As System.Windows.Forms.TextBox
    Friend WithEvents lblSubGrupo As System.Windows.Forms.Label
    Friend WithEvents BtnSubGrupo As System.Windows.Forms.Button
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents pnl_Empresa As System.Windows.Forms.Panel
    Friend WithEvents txtProduto As System.Windows.Forms.TextBox
    Friend WithEvents lblProduto As System.Windows.Forms.Label
    Friend WithEvents btnProduto As System.Windows.Forms.Button
    Friend WithEvents lab_Empresa As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtRelatorio As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtLayout As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnl_DtFinal As System.Windows.Forms.Panel
    Friend WithEvents cbxMes As System.Windows.Forms.ComboBox
    Friend WithEvents lab_DtInicial As System.Windows.Forms.Label
    Friend WithEvents lab_DtFinal As System.Windows.Forms.Label
    Friend WithEvents pnl_DtInicial As System.Windows.Forms.Panel
    Friend WithEvents txtAno As System.Windows.Forms.TextBox
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlCabecalho As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents txtArrozBeneficiado As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Panel5 As Panel
    Friend WithEvents txtSaldoAnteriorCascaTerceiro As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents txtSaldoAnteriorCascaProprio As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Panel7 As Panel
    Friend WithEvents txtIndiceGrao As TextBox
    Friend WithEvents Label6 As Label
End Class
