<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Chamada_Tecnica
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Chamada_Tecnica))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dt_Filtro = New System.Windows.Forms.DateTimePicker()
        Me.btn_Novo_Compromisso = New System.Windows.Forms.Button()
        Me.grb_Visualizar = New System.Windows.Forms.GroupBox()
        Me.X_Aberto = New System.Windows.Forms.RadioButton()
        Me.X_Todos = New System.Windows.Forms.RadioButton()
        Me.X_Finalizado = New System.Windows.Forms.RadioButton()
        Me.X_Pendentes = New System.Windows.Forms.RadioButton()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Chamados = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_CHAMADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_CADASTRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CHAMADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txt_Texto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Metodo = New System.Windows.Forms.ComboBox()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnl_Detalhes = New System.Windows.Forms.Panel()
        Me.dgv_Pesquisa_Detalhes = New System.Windows.Forms.DataGridView()
        Me.nav_Bar_Faturamento_Detalhes = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.btn_Responder = New System.Windows.Forms.ToolStripButton()
        Me.nav_Bar_Faturamento = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton20 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton21 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton22 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton23 = New System.Windows.Forms.ToolStripButton()
        Me.CD_ITEM_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CHAMADO_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CHAMADO_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_CADASTRO_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_USUARIO_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_TRANSFERIDO_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TIPO_CHAMADO_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TIPO_CHAMADO_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_EMAIL_CLIENTE_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_USUARIO_MOVIMENTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grb_Visualizar.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Chamados.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.pnl_Detalhes.SuspendLayout()
        CType(Me.dgv_Pesquisa_Detalhes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_Faturamento_Detalhes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Faturamento_Detalhes.SuspendLayout()
        CType(Me.nav_Bar_Faturamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Faturamento.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 678)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1191, 0)
        Me.Panel2.TabIndex = 17
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1191, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Novo.Visible = False
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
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
        Me.btn_Imprimir.Visible = False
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
        Me.btn_Salvar.Visible = False
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Cancelar.Visible = False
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
        Me.btn_Informacao.Visible = False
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
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel1.Controls.Add(Me.dt_Filtro)
        Me.Panel1.Controls.Add(Me.btn_Novo_Compromisso)
        Me.Panel1.Controls.Add(Me.grb_Visualizar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(148, 653)
        Me.Panel1.TabIndex = 30
        '
        'dt_Filtro
        '
        Me.dt_Filtro.AllowDrop = True
        Me.dt_Filtro.Checked = False
        Me.dt_Filtro.CustomFormat = "MM-yyyy"
        Me.dt_Filtro.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dt_Filtro.Location = New System.Drawing.Point(12, 22)
        Me.dt_Filtro.Name = "dt_Filtro"
        Me.dt_Filtro.ShowCheckBox = True
        Me.dt_Filtro.Size = New System.Drawing.Size(121, 21)
        Me.dt_Filtro.TabIndex = 23
        '
        'btn_Novo_Compromisso
        '
        Me.btn_Novo_Compromisso.Location = New System.Drawing.Point(12, 193)
        Me.btn_Novo_Compromisso.Name = "btn_Novo_Compromisso"
        Me.btn_Novo_Compromisso.Size = New System.Drawing.Size(121, 23)
        Me.btn_Novo_Compromisso.TabIndex = 32
        Me.btn_Novo_Compromisso.Text = "&Novo Chamado"
        Me.btn_Novo_Compromisso.UseVisualStyleBackColor = True
        '
        'grb_Visualizar
        '
        Me.grb_Visualizar.Controls.Add(Me.X_Aberto)
        Me.grb_Visualizar.Controls.Add(Me.X_Todos)
        Me.grb_Visualizar.Controls.Add(Me.X_Finalizado)
        Me.grb_Visualizar.Controls.Add(Me.X_Pendentes)
        Me.grb_Visualizar.Location = New System.Drawing.Point(12, 49)
        Me.grb_Visualizar.Name = "grb_Visualizar"
        Me.grb_Visualizar.Size = New System.Drawing.Size(121, 138)
        Me.grb_Visualizar.TabIndex = 31
        Me.grb_Visualizar.TabStop = False
        Me.grb_Visualizar.Text = " Filtrar Chamadas "
        '
        'X_Aberto
        '
        Me.X_Aberto.AutoSize = True
        Me.X_Aberto.Location = New System.Drawing.Point(16, 25)
        Me.X_Aberto.Name = "X_Aberto"
        Me.X_Aberto.Size = New System.Drawing.Size(75, 17)
        Me.X_Aberto.TabIndex = 4
        Me.X_Aberto.Text = "Em Aberto"
        Me.X_Aberto.UseVisualStyleBackColor = True
        '
        'X_Todos
        '
        Me.X_Todos.AutoSize = True
        Me.X_Todos.Location = New System.Drawing.Point(16, 99)
        Me.X_Todos.Name = "X_Todos"
        Me.X_Todos.Size = New System.Drawing.Size(54, 17)
        Me.X_Todos.TabIndex = 3
        Me.X_Todos.Text = "Todos"
        Me.X_Todos.UseVisualStyleBackColor = True
        '
        'X_Finalizado
        '
        Me.X_Finalizado.AutoSize = True
        Me.X_Finalizado.Location = New System.Drawing.Point(16, 73)
        Me.X_Finalizado.Name = "X_Finalizado"
        Me.X_Finalizado.Size = New System.Drawing.Size(77, 17)
        Me.X_Finalizado.TabIndex = 1
        Me.X_Finalizado.Text = "Finalizados"
        Me.X_Finalizado.UseVisualStyleBackColor = True
        '
        'X_Pendentes
        '
        Me.X_Pendentes.AutoSize = True
        Me.X_Pendentes.Location = New System.Drawing.Point(16, 49)
        Me.X_Pendentes.Name = "X_Pendentes"
        Me.X_Pendentes.Size = New System.Drawing.Size(76, 17)
        Me.X_Pendentes.TabIndex = 0
        Me.X_Pendentes.Text = "Pendentes"
        Me.X_Pendentes.UseVisualStyleBackColor = True
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Chamados)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Location = New System.Drawing.Point(148, 25)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1043, 653)
        Me.tab_Principal.TabIndex = 31
        '
        'tab_Chamados
        '
        Me.tab_Chamados.Controls.Add(Me.dgv_Pesquisa)
        Me.tab_Chamados.Controls.Add(Me.Panel3)
        Me.tab_Chamados.Controls.Add(Me.pnl_Detalhes)
        Me.tab_Chamados.Controls.Add(Me.nav_Bar_Faturamento)
        Me.tab_Chamados.Location = New System.Drawing.Point(4, 22)
        Me.tab_Chamados.Name = "tab_Chamados"
        Me.tab_Chamados.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Chamados.Size = New System.Drawing.Size(1035, 627)
        Me.tab_Chamados.TabIndex = 0
        Me.tab_Chamados.Text = "Chamadas Técnicas"
        Me.tab_Chamados.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_CHAMADO, Me.DT_CADASTRO, Me.DS_CHAMADO})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(3, 88)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1029, 264)
        Me.dgv_Pesquisa.TabIndex = 24
        '
        'CD_CHAMADO
        '
        Me.CD_CHAMADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CHAMADO.DataPropertyName = "CD_CHAMADO"
        Me.CD_CHAMADO.HeaderText = "Cód."
        Me.CD_CHAMADO.Name = "CD_CHAMADO"
        Me.CD_CHAMADO.ReadOnly = True
        Me.CD_CHAMADO.Width = 65
        '
        'DT_CADASTRO
        '
        Me.DT_CADASTRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_CADASTRO.DataPropertyName = "DT_CADASTRO"
        DataGridViewCellStyle1.Format = "d"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.DT_CADASTRO.DefaultCellStyle = DataGridViewCellStyle1
        Me.DT_CADASTRO.HeaderText = "Dt. Solicitação"
        Me.DT_CADASTRO.Name = "DT_CADASTRO"
        '
        'DS_CHAMADO
        '
        Me.DS_CHAMADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CHAMADO.DataPropertyName = "DS_CHAMADO"
        Me.DS_CHAMADO.HeaderText = "Descrição Chamado"
        Me.DS_CHAMADO.Name = "DS_CHAMADO"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Controls.Add(Me.txt_Texto)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.cmb_Metodo)
        Me.Panel3.Controls.Add(Me.cmb_Campos)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 28)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1029, 60)
        Me.Panel3.TabIndex = 15
        '
        'txt_Texto
        '
        Me.txt_Texto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Texto.Location = New System.Drawing.Point(247, 30)
        Me.txt_Texto.Name = "txt_Texto"
        Me.txt_Texto.Size = New System.Drawing.Size(502, 21)
        Me.txt_Texto.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(244, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Texto"
        '
        'cmb_Metodo
        '
        Me.cmb_Metodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Metodo.FormattingEnabled = True
        Me.cmb_Metodo.Items.AddRange(New Object() {"INICIANDO EM", "CONTENDO"})
        Me.cmb_Metodo.Location = New System.Drawing.Point(59, 30)
        Me.cmb_Metodo.Name = "cmb_Metodo"
        Me.cmb_Metodo.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Metodo.TabIndex = 3
        '
        'cmb_Campos
        '
        Me.cmb_Campos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Campos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Campos.FormattingEnabled = True
        Me.cmb_Campos.Items.AddRange(New Object() {"CÓDIGO", "CHAMADO", "DATA CHAMADO"})
        Me.cmb_Campos.Location = New System.Drawing.Point(59, 6)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Campos.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Método"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Campo"
        '
        'pnl_Detalhes
        '
        Me.pnl_Detalhes.Controls.Add(Me.dgv_Pesquisa_Detalhes)
        Me.pnl_Detalhes.Controls.Add(Me.nav_Bar_Faturamento_Detalhes)
        Me.pnl_Detalhes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Detalhes.Location = New System.Drawing.Point(3, 352)
        Me.pnl_Detalhes.Name = "pnl_Detalhes"
        Me.pnl_Detalhes.Size = New System.Drawing.Size(1029, 272)
        Me.pnl_Detalhes.TabIndex = 8
        '
        'dgv_Pesquisa_Detalhes
        '
        Me.dgv_Pesquisa_Detalhes.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Detalhes.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Detalhes.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Detalhes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa_Detalhes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM_MOVIMENTACAO, Me.CD_CHAMADO_MOVIMENTACAO, Me.DS_CHAMADO_MOVIMENTACAO, Me.DT_CADASTRO_MOVIMENTACAO, Me.DS_STATUS_MOVIMENTACAO, Me.DS_USUARIO_MOVIMENTACAO, Me.X_TRANSFERIDO_MOVIMENTACAO, Me.CD_STATUS_MOVIMENTACAO, Me.CD_TIPO_CHAMADO_MOVIMENTACAO, Me.DS_TIPO_CHAMADO_MOVIMENTACAO, Me.DS_EMAIL_CLIENTE_MOVIMENTACAO, Me.CD_USUARIO_MOVIMENTACAO})
        Me.dgv_Pesquisa_Detalhes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Detalhes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Detalhes.Location = New System.Drawing.Point(0, 25)
        Me.dgv_Pesquisa_Detalhes.Name = "dgv_Pesquisa_Detalhes"
        Me.dgv_Pesquisa_Detalhes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Detalhes.Size = New System.Drawing.Size(1029, 247)
        Me.dgv_Pesquisa_Detalhes.TabIndex = 21
        '
        'nav_Bar_Faturamento_Detalhes
        '
        Me.nav_Bar_Faturamento_Detalhes.AddNewItem = Nothing
        Me.nav_Bar_Faturamento_Detalhes.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Faturamento_Detalhes.CountItem = Me.ToolStripLabel2
        Me.nav_Bar_Faturamento_Detalhes.DeleteItem = Nothing
        Me.nav_Bar_Faturamento_Detalhes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox2, Me.ToolStripLabel2, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.btn_Responder})
        Me.nav_Bar_Faturamento_Detalhes.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar_Faturamento_Detalhes.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar_Faturamento_Detalhes.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar_Faturamento_Detalhes.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar_Faturamento_Detalhes.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar_Faturamento_Detalhes.Name = "nav_Bar_Faturamento_Detalhes"
        Me.nav_Bar_Faturamento_Detalhes.PositionItem = Me.ToolStripTextBox2
        Me.nav_Bar_Faturamento_Detalhes.Size = New System.Drawing.Size(1029, 25)
        Me.nav_Bar_Faturamento_Detalhes.TabIndex = 9
        Me.nav_Bar_Faturamento_Detalhes.Text = "BindingNavigator1"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel2.Text = "de {0}"
        Me.ToolStripLabel2.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Mover para o início"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Mover para o anterior"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.AccessibleName = "Position"
        Me.ToolStripTextBox2.AutoSize = False
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox2.Text = "0"
        Me.ToolStripTextBox2.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox2.ToolTipText = "Posição Atual"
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
        Me.ToolStripButton3.Text = "Mover para o próximo"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "Mover para o último"
        '
        'btn_Responder
        '
        Me.btn_Responder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Responder.Image = CType(resources.GetObject("btn_Responder.Image"), System.Drawing.Image)
        Me.btn_Responder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Responder.Name = "btn_Responder"
        Me.btn_Responder.Size = New System.Drawing.Size(23, 22)
        Me.btn_Responder.Text = "Responder Chamada Técnica"
        '
        'nav_Bar_Faturamento
        '
        Me.nav_Bar_Faturamento.AddNewItem = Nothing
        Me.nav_Bar_Faturamento.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Faturamento.CountItem = Me.ToolStripLabel1
        Me.nav_Bar_Faturamento.DeleteItem = Nothing
        Me.nav_Bar_Faturamento.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton20, Me.ToolStripButton21, Me.ToolStripSeparator12, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator13, Me.ToolStripButton22, Me.ToolStripButton23})
        Me.nav_Bar_Faturamento.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Faturamento.MoveFirstItem = Me.ToolStripButton20
        Me.nav_Bar_Faturamento.MoveLastItem = Me.ToolStripButton23
        Me.nav_Bar_Faturamento.MoveNextItem = Me.ToolStripButton22
        Me.nav_Bar_Faturamento.MovePreviousItem = Me.ToolStripButton21
        Me.nav_Bar_Faturamento.Name = "nav_Bar_Faturamento"
        Me.nav_Bar_Faturamento.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar_Faturamento.Size = New System.Drawing.Size(1029, 25)
        Me.nav_Bar_Faturamento.TabIndex = 5
        Me.nav_Bar_Faturamento.Text = "BindingNavigator1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel1.Text = "de {0}"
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
        'CD_ITEM_MOVIMENTACAO
        '
        Me.CD_ITEM_MOVIMENTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_MOVIMENTACAO.DataPropertyName = "CD_ITEM"
        Me.CD_ITEM_MOVIMENTACAO.HeaderText = "Item"
        Me.CD_ITEM_MOVIMENTACAO.Name = "CD_ITEM_MOVIMENTACAO"
        Me.CD_ITEM_MOVIMENTACAO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CD_ITEM_MOVIMENTACAO.Visible = False
        Me.CD_ITEM_MOVIMENTACAO.Width = 50
        '
        'CD_CHAMADO_MOVIMENTACAO
        '
        Me.CD_CHAMADO_MOVIMENTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CHAMADO_MOVIMENTACAO.DataPropertyName = "CD_CHAMADO"
        Me.CD_CHAMADO_MOVIMENTACAO.HeaderText = "Cód."
        Me.CD_CHAMADO_MOVIMENTACAO.Name = "CD_CHAMADO_MOVIMENTACAO"
        Me.CD_CHAMADO_MOVIMENTACAO.ReadOnly = True
        Me.CD_CHAMADO_MOVIMENTACAO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CD_CHAMADO_MOVIMENTACAO.Width = 65
        '
        'DS_CHAMADO_MOVIMENTACAO
        '
        Me.DS_CHAMADO_MOVIMENTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CHAMADO_MOVIMENTACAO.DataPropertyName = "DS_CHAMADO"
        Me.DS_CHAMADO_MOVIMENTACAO.HeaderText = "Descrição Chamado"
        Me.DS_CHAMADO_MOVIMENTACAO.Name = "DS_CHAMADO_MOVIMENTACAO"
        Me.DS_CHAMADO_MOVIMENTACAO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DT_CADASTRO_MOVIMENTACAO
        '
        Me.DT_CADASTRO_MOVIMENTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_CADASTRO_MOVIMENTACAO.DataPropertyName = "DT_CADASTRO"
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DT_CADASTRO_MOVIMENTACAO.DefaultCellStyle = DataGridViewCellStyle2
        Me.DT_CADASTRO_MOVIMENTACAO.HeaderText = "Data"
        Me.DT_CADASTRO_MOVIMENTACAO.Name = "DT_CADASTRO_MOVIMENTACAO"
        Me.DT_CADASTRO_MOVIMENTACAO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DT_CADASTRO_MOVIMENTACAO.Width = 85
        '
        'DS_STATUS_MOVIMENTACAO
        '
        Me.DS_STATUS_MOVIMENTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_MOVIMENTACAO.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS_MOVIMENTACAO.HeaderText = "Status"
        Me.DS_STATUS_MOVIMENTACAO.Name = "DS_STATUS_MOVIMENTACAO"
        Me.DS_STATUS_MOVIMENTACAO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DS_STATUS_MOVIMENTACAO.Width = 200
        '
        'DS_USUARIO_MOVIMENTACAO
        '
        Me.DS_USUARIO_MOVIMENTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_USUARIO_MOVIMENTACAO.DataPropertyName = "DS_USUARIO"
        Me.DS_USUARIO_MOVIMENTACAO.HeaderText = "Atendente"
        Me.DS_USUARIO_MOVIMENTACAO.Name = "DS_USUARIO_MOVIMENTACAO"
        Me.DS_USUARIO_MOVIMENTACAO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DS_USUARIO_MOVIMENTACAO.Width = 125
        '
        'X_TRANSFERIDO_MOVIMENTACAO
        '
        Me.X_TRANSFERIDO_MOVIMENTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_TRANSFERIDO_MOVIMENTACAO.DataPropertyName = "X_TRANSFERIDO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.X_TRANSFERIDO_MOVIMENTACAO.DefaultCellStyle = DataGridViewCellStyle3
        Me.X_TRANSFERIDO_MOVIMENTACAO.HeaderText = "Transferido"
        Me.X_TRANSFERIDO_MOVIMENTACAO.Name = "X_TRANSFERIDO_MOVIMENTACAO"
        Me.X_TRANSFERIDO_MOVIMENTACAO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.X_TRANSFERIDO_MOVIMENTACAO.Width = 75
        '
        'CD_STATUS_MOVIMENTACAO
        '
        Me.CD_STATUS_MOVIMENTACAO.DataPropertyName = "CD_STATUS"
        Me.CD_STATUS_MOVIMENTACAO.HeaderText = "CD_STATUS"
        Me.CD_STATUS_MOVIMENTACAO.Name = "CD_STATUS_MOVIMENTACAO"
        Me.CD_STATUS_MOVIMENTACAO.Visible = False
        '
        'CD_TIPO_CHAMADO_MOVIMENTACAO
        '
        Me.CD_TIPO_CHAMADO_MOVIMENTACAO.DataPropertyName = "CD_TIPO_CHAMADO"
        Me.CD_TIPO_CHAMADO_MOVIMENTACAO.HeaderText = "CD_TIPO_CHAMADO"
        Me.CD_TIPO_CHAMADO_MOVIMENTACAO.Name = "CD_TIPO_CHAMADO_MOVIMENTACAO"
        Me.CD_TIPO_CHAMADO_MOVIMENTACAO.Visible = False
        '
        'DS_TIPO_CHAMADO_MOVIMENTACAO
        '
        Me.DS_TIPO_CHAMADO_MOVIMENTACAO.DataPropertyName = "DS_TIPO_CHAMADO"
        Me.DS_TIPO_CHAMADO_MOVIMENTACAO.HeaderText = "DS_TIPO_CHAMADO"
        Me.DS_TIPO_CHAMADO_MOVIMENTACAO.Name = "DS_TIPO_CHAMADO_MOVIMENTACAO"
        Me.DS_TIPO_CHAMADO_MOVIMENTACAO.Visible = False
        '
        'DS_EMAIL_CLIENTE_MOVIMENTACAO
        '
        Me.DS_EMAIL_CLIENTE_MOVIMENTACAO.DataPropertyName = "DS_EMAIL_CLIENTE"
        Me.DS_EMAIL_CLIENTE_MOVIMENTACAO.HeaderText = "DS_EMAIL_CLIENTE"
        Me.DS_EMAIL_CLIENTE_MOVIMENTACAO.Name = "DS_EMAIL_CLIENTE_MOVIMENTACAO"
        Me.DS_EMAIL_CLIENTE_MOVIMENTACAO.Visible = False
        '
        'CD_USUARIO_MOVIMENTACAO
        '
        Me.CD_USUARIO_MOVIMENTACAO.DataPropertyName = "CD_USUARIO"
        Me.CD_USUARIO_MOVIMENTACAO.HeaderText = "CD_USUARIO"
        Me.CD_USUARIO_MOVIMENTACAO.Name = "CD_USUARIO_MOVIMENTACAO"
        Me.CD_USUARIO_MOVIMENTACAO.Visible = False
        '
        'frm_Chamada_Tecnica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1191, 678)
        Me.Controls.Add(Me.tab_Principal)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frm_Chamada_Tecnica"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Chamada Técnica"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.grb_Visualizar.ResumeLayout(False)
        Me.grb_Visualizar.PerformLayout()
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Chamados.ResumeLayout(False)
        Me.tab_Chamados.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnl_Detalhes.ResumeLayout(False)
        Me.pnl_Detalhes.PerformLayout()
        CType(Me.dgv_Pesquisa_Detalhes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Faturamento_Detalhes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Faturamento_Detalhes.ResumeLayout(False)
        Me.nav_Bar_Faturamento_Detalhes.PerformLayout()
        CType(Me.nav_Bar_Faturamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Faturamento.ResumeLayout(False)
        Me.nav_Bar_Faturamento.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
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
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn_Novo_Compromisso As System.Windows.Forms.Button
    Friend WithEvents grb_Visualizar As System.Windows.Forms.GroupBox
    Friend WithEvents X_Todos As System.Windows.Forms.RadioButton
    Friend WithEvents X_Finalizado As System.Windows.Forms.RadioButton
    Friend WithEvents X_Pendentes As System.Windows.Forms.RadioButton
    Friend WithEvents tab_Principal As System.Windows.Forms.TabControl
    Friend WithEvents tab_Chamados As System.Windows.Forms.TabPage
    Friend WithEvents nav_Bar_Faturamento As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton20 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton22 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton23 As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_Detalhes As System.Windows.Forms.Panel
    Friend WithEvents nav_Bar_Faturamento_Detalhes As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txt_Texto As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Metodo As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Campos As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgv_Pesquisa_Detalhes As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents CD_CHAMADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_CADASTRO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CHAMADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dt_Filtro As System.Windows.Forms.DateTimePicker
    Friend WithEvents X_Aberto As System.Windows.Forms.RadioButton
    Friend WithEvents btn_Responder As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_ITEM_MOVIMENTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CHAMADO_MOVIMENTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CHAMADO_MOVIMENTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_CADASTRO_MOVIMENTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_MOVIMENTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_USUARIO_MOVIMENTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_TRANSFERIDO_MOVIMENTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_MOVIMENTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_TIPO_CHAMADO_MOVIMENTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPO_CHAMADO_MOVIMENTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_EMAIL_CLIENTE_MOVIMENTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_USUARIO_MOVIMENTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
