<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Usuarios_Visualiza_Permissoes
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Usuarios_Visualiza_Permissoes))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.btn_Acesso = New System.Windows.Forms.ToolStripButton()
        Me.btn_Incluir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Alterar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Visualizar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Metodo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Oculta_Pesquisa = New System.Windows.Forms.ToolStripButton()
        Me.btn_Habilita_Campos = New System.Windows.Forms.ToolStripButton()
        Me.dgv_Acessos_Usuarios = New System.Windows.Forms.DataGridView()
        Me.CD_FORMULARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CODUSUARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOGIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ACESSO = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_VISUALIZAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_INCLUIR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_ALTERAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_EXCLUIR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_METODO = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_OCULTA_PESQUISA = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_HABILITA_CAMPOS = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_CAMPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nav_Bar_Acessos_Usuarios = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton20 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton21 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton22 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton23 = New System.Windows.Forms.ToolStripButton()
        Me.sta_Info.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        CType(Me.dgv_Acessos_Usuarios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_Acessos_Usuarios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Acessos_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 650)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1229, 0)
        Me.Panel2.TabIndex = 17
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 628)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1229, 22)
        Me.sta_Info.TabIndex = 30
        Me.sta_Info.Text = "StatusStrip1"
        '
        'st_Pesquisa
        '
        Me.st_Pesquisa.AutoSize = False
        Me.st_Pesquisa.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Pesquisa.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.st_Pesquisa.Name = "st_Pesquisa"
        Me.st_Pesquisa.Size = New System.Drawing.Size(400, 17)
        Me.st_Pesquisa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator5, Me.btn_Todos, Me.btn_Nenhum, Me.btn_Acesso, Me.btn_Incluir, Me.btn_Alterar, Me.btn_Excluir, Me.btn_Visualizar, Me.btn_Metodo, Me.btn_Oculta_Pesquisa, Me.btn_Habilita_Campos})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1229, 25)
        Me.bar_Menu.TabIndex = 86
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.Text = "Marcar Todos"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.Text = "Desmarcar Todos"
        '
        'btn_Acesso
        '
        Me.btn_Acesso.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Acesso.Image = CType(resources.GetObject("btn_Acesso.Image"), System.Drawing.Image)
        Me.btn_Acesso.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Acesso.Name = "btn_Acesso"
        Me.btn_Acesso.Size = New System.Drawing.Size(23, 22)
        Me.btn_Acesso.Text = "Permitir Acesso a Todos os Módulos"
        '
        'btn_Incluir
        '
        Me.btn_Incluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Incluir.Image = CType(resources.GetObject("btn_Incluir.Image"), System.Drawing.Image)
        Me.btn_Incluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Incluir.Name = "btn_Incluir"
        Me.btn_Incluir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Incluir.Text = "Permitir Inclusão de Dados a Todos os Módulos"
        '
        'btn_Alterar
        '
        Me.btn_Alterar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Alterar.Image = CType(resources.GetObject("btn_Alterar.Image"), System.Drawing.Image)
        Me.btn_Alterar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Alterar.Name = "btn_Alterar"
        Me.btn_Alterar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Alterar.Text = "Permitir Alterar Dados em Todos os Módulos"
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir.Text = "Permitir Exclusão de em Todos os Módulos"
        '
        'btn_Visualizar
        '
        Me.btn_Visualizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Visualizar.Image = CType(resources.GetObject("btn_Visualizar.Image"), System.Drawing.Image)
        Me.btn_Visualizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Visualizar.Name = "btn_Visualizar"
        Me.btn_Visualizar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Visualizar.Text = "Permitir Visualização dos Módulos"
        '
        'btn_Metodo
        '
        Me.btn_Metodo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Metodo.Image = CType(resources.GetObject("btn_Metodo.Image"), System.Drawing.Image)
        Me.btn_Metodo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Metodo.Name = "btn_Metodo"
        Me.btn_Metodo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Metodo.ToolTipText = "Método de Pesquisa"
        '
        'btn_Oculta_Pesquisa
        '
        Me.btn_Oculta_Pesquisa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Oculta_Pesquisa.Image = CType(resources.GetObject("btn_Oculta_Pesquisa.Image"), System.Drawing.Image)
        Me.btn_Oculta_Pesquisa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Oculta_Pesquisa.Name = "btn_Oculta_Pesquisa"
        Me.btn_Oculta_Pesquisa.Size = New System.Drawing.Size(23, 22)
        Me.btn_Oculta_Pesquisa.ToolTipText = "Não Ocultar Dados da Pesquisa a Fechar"
        '
        'btn_Habilita_Campos
        '
        Me.btn_Habilita_Campos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Habilita_Campos.Image = CType(resources.GetObject("btn_Habilita_Campos.Image"), System.Drawing.Image)
        Me.btn_Habilita_Campos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Habilita_Campos.Name = "btn_Habilita_Campos"
        Me.btn_Habilita_Campos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Habilita_Campos.ToolTipText = "Permitir Habiltar / Desabiltar Campos"
        '
        'dgv_Acessos_Usuarios
        '
        Me.dgv_Acessos_Usuarios.AllowUserToAddRows = False
        Me.dgv_Acessos_Usuarios.AllowUserToDeleteRows = False
        Me.dgv_Acessos_Usuarios.AllowUserToOrderColumns = True
        Me.dgv_Acessos_Usuarios.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Acessos_Usuarios.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_Usuarios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_Acessos_Usuarios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FORMULARIO, Me.CD_CODUSUARIO, Me.DS_LOGIN, Me.X_ACESSO, Me.X_VISUALIZAR, Me.X_INCLUIR, Me.X_ALTERAR, Me.X_EXCLUIR, Me.X_METODO, Me.X_OCULTA_PESQUISA, Me.X_HABILITA_CAMPOS, Me.CD_CAMPO, Me.NR_DIAS_ALTERAR_DADOS})
        Me.dgv_Acessos_Usuarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_Usuarios.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Acessos_Usuarios.Location = New System.Drawing.Point(0, 50)
        Me.dgv_Acessos_Usuarios.Name = "dgv_Acessos_Usuarios"
        Me.dgv_Acessos_Usuarios.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Acessos_Usuarios.Size = New System.Drawing.Size(1229, 578)
        Me.dgv_Acessos_Usuarios.TabIndex = 102
        '
        'CD_FORMULARIO
        '
        Me.CD_FORMULARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMULARIO.DataPropertyName = "CD_FORMULARIO"
        Me.CD_FORMULARIO.HeaderText = "CD_FORMULARIO"
        Me.CD_FORMULARIO.Name = "CD_FORMULARIO"
        Me.CD_FORMULARIO.Visible = False
        '
        'CD_CODUSUARIO
        '
        Me.CD_CODUSUARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODUSUARIO.DataPropertyName = "CD_CODUSUARIO"
        Me.CD_CODUSUARIO.HeaderText = "Cód."
        Me.CD_CODUSUARIO.Name = "CD_CODUSUARIO"
        Me.CD_CODUSUARIO.ReadOnly = True
        Me.CD_CODUSUARIO.Width = 50
        '
        'DS_LOGIN
        '
        Me.DS_LOGIN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_LOGIN.DataPropertyName = "DS_LOGIN"
        Me.DS_LOGIN.HeaderText = "Usuário"
        Me.DS_LOGIN.Name = "DS_LOGIN"
        Me.DS_LOGIN.ReadOnly = True
        '
        'X_ACESSO
        '
        Me.X_ACESSO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ACESSO.DataPropertyName = "X_ACESSO"
        Me.X_ACESSO.HeaderText = "Acesso"
        Me.X_ACESSO.Name = "X_ACESSO"
        Me.X_ACESSO.Width = 80
        '
        'X_VISUALIZAR
        '
        Me.X_VISUALIZAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_VISUALIZAR.DataPropertyName = "X_VISUALIZAR"
        Me.X_VISUALIZAR.HeaderText = "Visualizar"
        Me.X_VISUALIZAR.Name = "X_VISUALIZAR"
        Me.X_VISUALIZAR.Width = 80
        '
        'X_INCLUIR
        '
        Me.X_INCLUIR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_INCLUIR.DataPropertyName = "X_INCLUIR"
        Me.X_INCLUIR.HeaderText = "Incluir"
        Me.X_INCLUIR.Name = "X_INCLUIR"
        Me.X_INCLUIR.Width = 80
        '
        'X_ALTERAR
        '
        Me.X_ALTERAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ALTERAR.DataPropertyName = "X_ALTERAR"
        Me.X_ALTERAR.HeaderText = "Alterar"
        Me.X_ALTERAR.Name = "X_ALTERAR"
        Me.X_ALTERAR.Width = 80
        '
        'X_EXCLUIR
        '
        Me.X_EXCLUIR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_EXCLUIR.DataPropertyName = "X_EXCLUIR"
        Me.X_EXCLUIR.HeaderText = "Excluir"
        Me.X_EXCLUIR.Name = "X_EXCLUIR"
        Me.X_EXCLUIR.Width = 80
        '
        'X_METODO
        '
        Me.X_METODO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_METODO.DataPropertyName = "X_METODO"
        Me.X_METODO.HeaderText = "Método"
        Me.X_METODO.Name = "X_METODO"
        Me.X_METODO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_METODO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_METODO.Width = 80
        '
        'X_OCULTA_PESQUISA
        '
        Me.X_OCULTA_PESQUISA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_OCULTA_PESQUISA.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.X_OCULTA_PESQUISA.HeaderText = "Oculta Pesq."
        Me.X_OCULTA_PESQUISA.Name = "X_OCULTA_PESQUISA"
        Me.X_OCULTA_PESQUISA.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_OCULTA_PESQUISA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_OCULTA_PESQUISA.Width = 80
        '
        'X_HABILITA_CAMPOS
        '
        Me.X_HABILITA_CAMPOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS.Name = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_HABILITA_CAMPOS.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_HABILITA_CAMPOS.Width = 80
        '
        'CD_CAMPO
        '
        Me.CD_CAMPO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CAMPO.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CAMPO.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_CAMPO.HeaderText = "Pesq."
        Me.CD_CAMPO.Name = "CD_CAMPO"
        Me.CD_CAMPO.Width = 80
        '
        'NR_DIAS_ALTERAR_DADOS
        '
        Me.NR_DIAS_ALTERAR_DADOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_DIAS_ALTERAR_DADOS.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS.Name = "NR_DIAS_ALTERAR_DADOS"
        Me.NR_DIAS_ALTERAR_DADOS.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS.Width = 80
        '
        'nav_Bar_Acessos_Usuarios
        '
        Me.nav_Bar_Acessos_Usuarios.AddNewItem = Nothing
        Me.nav_Bar_Acessos_Usuarios.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Acessos_Usuarios.CountItem = Me.ToolStripLabel1
        Me.nav_Bar_Acessos_Usuarios.DeleteItem = Nothing
        Me.nav_Bar_Acessos_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton20, Me.ToolStripButton21, Me.ToolStripSeparator12, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator13, Me.ToolStripButton22, Me.ToolStripButton23})
        Me.nav_Bar_Acessos_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.nav_Bar_Acessos_Usuarios.MoveFirstItem = Me.ToolStripButton20
        Me.nav_Bar_Acessos_Usuarios.MoveLastItem = Me.ToolStripButton23
        Me.nav_Bar_Acessos_Usuarios.MoveNextItem = Me.ToolStripButton22
        Me.nav_Bar_Acessos_Usuarios.MovePreviousItem = Me.ToolStripButton21
        Me.nav_Bar_Acessos_Usuarios.Name = "nav_Bar_Acessos_Usuarios"
        Me.nav_Bar_Acessos_Usuarios.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar_Acessos_Usuarios.Size = New System.Drawing.Size(1229, 25)
        Me.nav_Bar_Acessos_Usuarios.TabIndex = 101
        Me.nav_Bar_Acessos_Usuarios.Text = "BindingNavigator1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel1.Text = "of {0}"
        Me.ToolStripLabel1.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton20
        '
        Me.ToolStripButton20.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton20.Image = CType(resources.GetObject("ToolStripButton20.Image"), System.Drawing.Image)
        Me.ToolStripButton20.Name = "ToolStripButton20"
        Me.ToolStripButton20.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton20.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton20.Text = "Mover para o início"
        '
        'ToolStripButton21
        '
        Me.ToolStripButton21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton21.Image = CType(resources.GetObject("ToolStripButton21.Image"), System.Drawing.Image)
        Me.ToolStripButton21.Name = "ToolStripButton21"
        Me.ToolStripButton21.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton21.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton21.Text = "Mover para o anterior"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.AccessibleName = "Position"
        Me.ToolStripTextBox1.AutoSize = False
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox1.Text = "0"
        Me.ToolStripTextBox1.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox1.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton22
        '
        Me.ToolStripButton22.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton22.Image = CType(resources.GetObject("ToolStripButton22.Image"), System.Drawing.Image)
        Me.ToolStripButton22.Name = "ToolStripButton22"
        Me.ToolStripButton22.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton22.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton22.Text = "Mover para o próximo"
        '
        'ToolStripButton23
        '
        Me.ToolStripButton23.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton23.Image = CType(resources.GetObject("ToolStripButton23.Image"), System.Drawing.Image)
        Me.ToolStripButton23.Name = "ToolStripButton23"
        Me.ToolStripButton23.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton23.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton23.Text = "Mover para o último"
        '
        'frm_Usuarios_Visualiza_Permissoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1229, 650)
        Me.Controls.Add(Me.dgv_Acessos_Usuarios)
        Me.Controls.Add(Me.nav_Bar_Acessos_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frm_Usuarios_Visualiza_Permissoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Visualização de Permissões de Usuários"
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        CType(Me.dgv_Acessos_Usuarios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Acessos_Usuarios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Acessos_Usuarios.ResumeLayout(False)
        Me.nav_Bar_Acessos_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents sta_Info As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Acesso As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Visualizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Incluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Alterar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Oculta_Pesquisa As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Metodo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Habilita_Campos As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgv_Acessos_Usuarios As System.Windows.Forms.DataGridView
    Friend WithEvents nav_Bar_Acessos_Usuarios As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton20 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton22 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton23 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_FORMULARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CODUSUARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_LOGIN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_ACESSO As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_VISUALIZAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_INCLUIR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_ALTERAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_EXCLUIR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_METODO As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_OCULTA_PESQUISA As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_HABILITA_CAMPOS As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CD_CAMPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_DIAS_ALTERAR_DADOS As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
