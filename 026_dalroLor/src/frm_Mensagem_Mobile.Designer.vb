<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Mensagem_Mobile
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Mensagem_Mobile))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Gerar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
        Me.txt_DtEmissao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Mensagem = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnl_Titulos = New System.Windows.Forms.Panel()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Usuarios = New System.Windows.Forms.TabPage()
        Me.dgv_Usuario = New System.Windows.Forms.DataGridView()
        Me.X_GERAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_CODUSUARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOGIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Mensagem_Cadastrada = New System.Windows.Forms.TabPage()
        Me.dgv_Mensagem = New System.Windows.Forms.DataGridView()
        Me.CD_CODUSUARIO_MENSAGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_USUARIO_MENSAGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_DESCRICAO_MENSAGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_LEITURA_MENSAGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_MENSAGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Filtros = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmb_Status = New System.Windows.Forms.ComboBox()
        Me.lbl_Usuario = New System.Windows.Forms.Label()
        Me.btn_Usuario = New System.Windows.Forms.Button()
        Me.lab_Usuario_Compromisso = New System.Windows.Forms.Label()
        Me.txt_Usuario = New System.Windows.Forms.TextBox()
        Me.btn_Pesquisar_Mensagem = New System.Windows.Forms.Button()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.gb_Filtro.SuspendLayout()
        Me.pnl_Titulos.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Usuarios.SuspendLayout()
        CType(Me.dgv_Usuario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Mensagem_Cadastrada.SuspendLayout()
        CType(Me.dgv_Mensagem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Filtros.SuspendLayout()
        Me.SuspendLayout()
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(38, 22)
        Me.BindingNavigatorCountItem.Text = "de {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number de items"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.BindingNavigatorPositionItem.ToolTipText = "Posição Atual"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'nav_Bar
        '
        Me.nav_Bar.AddNewItem = Nothing
        Me.nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar.CountItem = Me.ToolStripLabel1
        Me.nav_Bar.DeleteItem = Nothing
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.btn_Gerar, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.separador4})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1100, 25)
        Me.nav_Bar.TabIndex = 0
        Me.nav_Bar.Text = "BindingNavigator1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel1.Text = "of {0}"
        Me.ToolStripLabel1.ToolTipText = "Total number de items"
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.ToolTipText = "Ajuda"
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.ToolTipText = "Pesquisa"
        '
        'btn_Limpar
        '
        Me.btn_Limpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Limpar.Image = CType(resources.GetObject("btn_Limpar.Image"), System.Drawing.Image)
        Me.btn_Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Limpar.Name = "btn_Limpar"
        Me.btn_Limpar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Limpar.ToolTipText = "Limpar Campos"
        '
        'btn_Gerar
        '
        Me.btn_Gerar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar.Image = CType(resources.GetObject("btn_Gerar.Image"), System.Drawing.Image)
        Me.btn_Gerar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar.Name = "btn_Gerar"
        Me.btn_Gerar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar.ToolTipText = "Gerar Mensagem"
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Move first"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Move previous"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.AccessibleName = "Position"
        Me.ToolStripTextBox1.AutoSize = False
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(50, 21)
        Me.ToolStripTextBox1.Text = "0"
        Me.ToolStripTextBox1.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox1.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Move next"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "Move last"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.ToolTipText = "Fechar Janela Atual"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'gb_Filtro
        '
        Me.gb_Filtro.Controls.Add(Me.txt_DtEmissao)
        Me.gb_Filtro.Controls.Add(Me.Label5)
        Me.gb_Filtro.Controls.Add(Me.txt_Mensagem)
        Me.gb_Filtro.Controls.Add(Me.Label6)
        Me.gb_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Filtro.Location = New System.Drawing.Point(0, 25)
        Me.gb_Filtro.Name = "gb_Filtro"
        Me.gb_Filtro.Size = New System.Drawing.Size(1100, 100)
        Me.gb_Filtro.TabIndex = 1
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Informações "
        '
        'txt_DtEmissao
        '
        Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao.Location = New System.Drawing.Point(127, 19)
        Me.txt_DtEmissao.Name = "txt_DtEmissao"
        Me.txt_DtEmissao.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEmissao.TabIndex = 0
        Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(25, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 225
        Me.Label5.Text = "Data Emissão"
        '
        'txt_Mensagem
        '
        Me.txt_Mensagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Mensagem.Location = New System.Drawing.Point(127, 43)
        Me.txt_Mensagem.MaxLength = 200
        Me.txt_Mensagem.Multiline = True
        Me.txt_Mensagem.Name = "txt_Mensagem"
        Me.txt_Mensagem.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Mensagem.Size = New System.Drawing.Size(962, 50)
        Me.txt_Mensagem.TabIndex = 1
        Me.txt_Mensagem.Tag = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(50, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 13)
        Me.Label6.TabIndex = 224
        Me.Label6.Tag = ""
        Me.Label6.Text = "Mensagem"
        '
        'pnl_Titulos
        '
        Me.pnl_Titulos.Controls.Add(Me.tab_Principal)
        Me.pnl_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Titulos.Location = New System.Drawing.Point(0, 125)
        Me.pnl_Titulos.Name = "pnl_Titulos"
        Me.pnl_Titulos.Size = New System.Drawing.Size(1100, 322)
        Me.pnl_Titulos.TabIndex = 103
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Usuarios)
        Me.tab_Principal.Controls.Add(Me.tab_Mensagem_Cadastrada)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 0)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1100, 322)
        Me.tab_Principal.TabIndex = 0
        '
        'tab_Usuarios
        '
        Me.tab_Usuarios.Controls.Add(Me.dgv_Usuario)
        Me.tab_Usuarios.Location = New System.Drawing.Point(4, 22)
        Me.tab_Usuarios.Name = "tab_Usuarios"
        Me.tab_Usuarios.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Usuarios.Size = New System.Drawing.Size(1092, 296)
        Me.tab_Usuarios.TabIndex = 0
        Me.tab_Usuarios.Text = "Relação de Vendedores"
        Me.tab_Usuarios.UseVisualStyleBackColor = True
        '
        'dgv_Usuario
        '
        Me.dgv_Usuario.AllowUserToAddRows = False
        Me.dgv_Usuario.AllowUserToDeleteRows = False
        Me.dgv_Usuario.AllowUserToOrderColumns = True
        Me.dgv_Usuario.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Usuario.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Usuario.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_GERAR, Me.CD_CODUSUARIO, Me.DS_LOGIN})
        Me.dgv_Usuario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Usuario.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Usuario.Name = "dgv_Usuario"
        Me.dgv_Usuario.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Usuario.Size = New System.Drawing.Size(1086, 290)
        Me.dgv_Usuario.TabIndex = 0
        '
        'X_GERAR
        '
        Me.X_GERAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_GERAR.DataPropertyName = "X_GERAR"
        Me.X_GERAR.HeaderText = "Gerar"
        Me.X_GERAR.Name = "X_GERAR"
        Me.X_GERAR.Width = 55
        '
        'CD_CODUSUARIO
        '
        Me.CD_CODUSUARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODUSUARIO.DataPropertyName = "CD_CODUSUARIO"
        Me.CD_CODUSUARIO.HeaderText = "Cód."
        Me.CD_CODUSUARIO.Name = "CD_CODUSUARIO"
        Me.CD_CODUSUARIO.ReadOnly = True
        Me.CD_CODUSUARIO.Width = 40
        '
        'DS_LOGIN
        '
        Me.DS_LOGIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_LOGIN.DataPropertyName = "DS_LOGIN"
        Me.DS_LOGIN.HeaderText = "Usuário"
        Me.DS_LOGIN.Name = "DS_LOGIN"
        Me.DS_LOGIN.ReadOnly = True
        '
        'tab_Mensagem_Cadastrada
        '
        Me.tab_Mensagem_Cadastrada.Controls.Add(Me.dgv_Mensagem)
        Me.tab_Mensagem_Cadastrada.Controls.Add(Me.pnl_Filtros)
        Me.tab_Mensagem_Cadastrada.Location = New System.Drawing.Point(4, 22)
        Me.tab_Mensagem_Cadastrada.Name = "tab_Mensagem_Cadastrada"
        Me.tab_Mensagem_Cadastrada.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Mensagem_Cadastrada.Size = New System.Drawing.Size(1093, 575)
        Me.tab_Mensagem_Cadastrada.TabIndex = 1
        Me.tab_Mensagem_Cadastrada.Text = "Mensagem Cadastradas"
        Me.tab_Mensagem_Cadastrada.UseVisualStyleBackColor = True
        '
        'dgv_Mensagem
        '
        Me.dgv_Mensagem.AllowUserToAddRows = False
        Me.dgv_Mensagem.AllowUserToDeleteRows = False
        Me.dgv_Mensagem.AllowUserToOrderColumns = True
        Me.dgv_Mensagem.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Mensagem.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Mensagem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_CODUSUARIO_MENSAGEM, Me.DS_USUARIO_MENSAGEM, Me.DS_DESCRICAO_MENSAGEM, Me.DT_LEITURA_MENSAGEM, Me.DS_STATUS_MENSAGEM})
        Me.dgv_Mensagem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Mensagem.Location = New System.Drawing.Point(3, 71)
        Me.dgv_Mensagem.Name = "dgv_Mensagem"
        Me.dgv_Mensagem.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Mensagem.Size = New System.Drawing.Size(1087, 501)
        Me.dgv_Mensagem.TabIndex = 1
        '
        'CD_CODUSUARIO_MENSAGEM
        '
        Me.CD_CODUSUARIO_MENSAGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODUSUARIO_MENSAGEM.DataPropertyName = "CD_CODUSUARIO"
        Me.CD_CODUSUARIO_MENSAGEM.HeaderText = "Cód."
        Me.CD_CODUSUARIO_MENSAGEM.Name = "CD_CODUSUARIO_MENSAGEM"
        Me.CD_CODUSUARIO_MENSAGEM.ReadOnly = True
        Me.CD_CODUSUARIO_MENSAGEM.Width = 40
        '
        'DS_USUARIO_MENSAGEM
        '
        Me.DS_USUARIO_MENSAGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_USUARIO_MENSAGEM.DataPropertyName = "DS_USUARIO"
        Me.DS_USUARIO_MENSAGEM.HeaderText = "Usuário"
        Me.DS_USUARIO_MENSAGEM.Name = "DS_USUARIO_MENSAGEM"
        Me.DS_USUARIO_MENSAGEM.ReadOnly = True
        Me.DS_USUARIO_MENSAGEM.Width = 225
        '
        'DS_DESCRICAO_MENSAGEM
        '
        Me.DS_DESCRICAO_MENSAGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_DESCRICAO_MENSAGEM.DataPropertyName = "DS_MENSAGEM"
        Me.DS_DESCRICAO_MENSAGEM.HeaderText = "Mensagem"
        Me.DS_DESCRICAO_MENSAGEM.Name = "DS_DESCRICAO_MENSAGEM"
        '
        'DT_LEITURA_MENSAGEM
        '
        Me.DT_LEITURA_MENSAGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_LEITURA_MENSAGEM.DataPropertyName = "DT_LEITURA"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DT_LEITURA_MENSAGEM.DefaultCellStyle = DataGridViewCellStyle2
        Me.DT_LEITURA_MENSAGEM.HeaderText = "Data Leitura"
        Me.DT_LEITURA_MENSAGEM.Name = "DT_LEITURA_MENSAGEM"
        '
        'DS_STATUS_MENSAGEM
        '
        Me.DS_STATUS_MENSAGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_MENSAGEM.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS_MENSAGEM.HeaderText = "Status"
        Me.DS_STATUS_MENSAGEM.Name = "DS_STATUS_MENSAGEM"
        '
        'pnl_Filtros
        '
        Me.pnl_Filtros.Controls.Add(Me.Label27)
        Me.pnl_Filtros.Controls.Add(Me.cmb_Status)
        Me.pnl_Filtros.Controls.Add(Me.lbl_Usuario)
        Me.pnl_Filtros.Controls.Add(Me.btn_Usuario)
        Me.pnl_Filtros.Controls.Add(Me.lab_Usuario_Compromisso)
        Me.pnl_Filtros.Controls.Add(Me.txt_Usuario)
        Me.pnl_Filtros.Controls.Add(Me.btn_Pesquisar_Mensagem)
        Me.pnl_Filtros.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtros.Location = New System.Drawing.Point(3, 3)
        Me.pnl_Filtros.Name = "pnl_Filtros"
        Me.pnl_Filtros.Size = New System.Drawing.Size(1087, 68)
        Me.pnl_Filtros.TabIndex = 0
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label27.Location = New System.Drawing.Point(64, 41)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(38, 13)
        Me.Label27.TabIndex = 243
        Me.Label27.Text = "Status"
        '
        'cmb_Status
        '
        Me.cmb_Status.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Status.FormattingEnabled = True
        Me.cmb_Status.Items.AddRange(New Object() {"Pendentes", "Lidos", "Todos"})
        Me.cmb_Status.Location = New System.Drawing.Point(120, 37)
        Me.cmb_Status.Name = "cmb_Status"
        Me.cmb_Status.Size = New System.Drawing.Size(147, 21)
        Me.cmb_Status.TabIndex = 1
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.AutoSize = True
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Location = New System.Drawing.Point(208, 17)
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(123, 13)
        Me.lbl_Usuario.TabIndex = 241
        Me.lbl_Usuario.Text = "VENDEDOR/USUARIO"
        '
        'btn_Usuario
        '
        Me.btn_Usuario.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Usuario.Location = New System.Drawing.Point(181, 12)
        Me.btn_Usuario.Name = "btn_Usuario"
        Me.btn_Usuario.Size = New System.Drawing.Size(25, 23)
        Me.btn_Usuario.TabIndex = 239
        Me.btn_Usuario.Text = "..."
        Me.btn_Usuario.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Usuario.UseVisualStyleBackColor = True
        '
        'lab_Usuario_Compromisso
        '
        Me.lab_Usuario_Compromisso.AutoSize = True
        Me.lab_Usuario_Compromisso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Usuario_Compromisso.Location = New System.Drawing.Point(9, 17)
        Me.lab_Usuario_Compromisso.Name = "lab_Usuario_Compromisso"
        Me.lab_Usuario_Compromisso.Size = New System.Drawing.Size(93, 13)
        Me.lab_Usuario_Compromisso.TabIndex = 240
        Me.lab_Usuario_Compromisso.Text = "Vendedor/Usuário"
        '
        'txt_Usuario
        '
        Me.txt_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Usuario.Location = New System.Drawing.Point(120, 13)
        Me.txt_Usuario.Name = "txt_Usuario"
        Me.txt_Usuario.Size = New System.Drawing.Size(60, 21)
        Me.txt_Usuario.TabIndex = 0
        Me.txt_Usuario.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Pesquisar_Mensagem
        '
        Me.btn_Pesquisar_Mensagem.Location = New System.Drawing.Point(270, 36)
        Me.btn_Pesquisar_Mensagem.Name = "btn_Pesquisar_Mensagem"
        Me.btn_Pesquisar_Mensagem.Size = New System.Drawing.Size(75, 23)
        Me.btn_Pesquisar_Mensagem.TabIndex = 2
        Me.btn_Pesquisar_Mensagem.Text = "Pesquisar"
        Me.btn_Pesquisar_Mensagem.UseVisualStyleBackColor = True
        '
        'frm_Mensagem_Mobile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 447)
        Me.Controls.Add(Me.pnl_Titulos)
        Me.Controls.Add(Me.gb_Filtro)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Mensagem_Mobile"
        Me.Tag = "2"
        Me.Text = "Cadastro de Mensagem - Mobile"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.gb_Filtro.ResumeLayout(False)
        Me.gb_Filtro.PerformLayout()
        Me.pnl_Titulos.ResumeLayout(False)
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Usuarios.ResumeLayout(False)
        CType(Me.dgv_Usuario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Mensagem_Cadastrada.ResumeLayout(False)
        CType(Me.dgv_Mensagem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Filtros.ResumeLayout(False)
        Me.pnl_Filtros.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Gerar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents gb_Filtro As System.Windows.Forms.GroupBox
    Friend WithEvents pnl_Titulos As System.Windows.Forms.Panel
    Friend WithEvents tab_Usuarios As System.Windows.Forms.TabPage
    Friend WithEvents tab_Principal As System.Windows.Forms.TabControl
    Friend WithEvents dgv_Usuario As System.Windows.Forms.DataGridView
    Friend WithEvents tab_Mensagem_Cadastrada As System.Windows.Forms.TabPage
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Mensagem As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dgv_Mensagem As System.Windows.Forms.DataGridView
    Friend WithEvents pnl_Filtros As System.Windows.Forms.Panel
    Friend WithEvents btn_Pesquisar_Mensagem As System.Windows.Forms.Button
    Friend WithEvents X_GERAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CD_CODUSUARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_LOGIN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CODUSUARIO_MENSAGEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_USUARIO_MENSAGEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_DESCRICAO_MENSAGEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_LEITURA_MENSAGEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_MENSAGEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lbl_Usuario As Label
    Friend WithEvents btn_Usuario As Button
    Friend WithEvents lab_Usuario_Compromisso As Label
    Friend WithEvents txt_Usuario As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents cmb_Status As ComboBox
End Class
