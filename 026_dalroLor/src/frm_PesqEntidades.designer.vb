Partial Class frm_PesqEntidades
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PesqEntidades))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnl_Filtros_Pesquisa = New System.Windows.Forms.Panel()
        Me.pnl_Info_Entidades = New System.Windows.Forms.Panel()
        Me.lab_Sem_Mov90 = New System.Windows.Forms.Label()
        Me.lab_Sem_Mov60 = New System.Windows.Forms.Label()
        Me.lab_Sem_Mov30 = New System.Windows.Forms.Label()
        Me.lab_Bloqueado = New System.Windows.Forms.Label()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_MultiSelecao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btnConfigurarColunasGrid = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.txt_Texto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Metodo = New System.Windows.Forms.ComboBox()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FANTASIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENDERECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_BAIRRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_GRUPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_IE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ULTIMA_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._DT_ULTIMA_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._VL_ULTIMA_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._VL_ULTIMA_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_FATURAMENTO_BLOQUEADO_EXTENSO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._VL_LIMITE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DDD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_TELEFONE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_FAX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DDD_CELULAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CELULAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_EMAIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONTATO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._PR_COMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._PR_COMISSAO_SERV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CEP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ATIVO_EXTENSO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._X_FORNECEDOR_DESPESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._NR_CNH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._X_UTILIZA_GRADE_TRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TIPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_REGISTRO_INTERNACIONAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Filtros_Pesquisa.SuspendLayout()
        Me.pnl_Info_Entidades.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_Filtros_Pesquisa
        '
        Me.pnl_Filtros_Pesquisa.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.pnl_Info_Entidades)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Nav_Bar)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.txt_Texto)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label3)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.cmb_Metodo)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.cmb_Campos)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label2)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label1)
        Me.pnl_Filtros_Pesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtros_Pesquisa.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Filtros_Pesquisa.Name = "pnl_Filtros_Pesquisa"
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(1252, 96)
        Me.pnl_Filtros_Pesquisa.TabIndex = 14
        '
        'pnl_Info_Entidades
        '
        Me.pnl_Info_Entidades.Controls.Add(Me.lab_Sem_Mov90)
        Me.pnl_Info_Entidades.Controls.Add(Me.lab_Sem_Mov60)
        Me.pnl_Info_Entidades.Controls.Add(Me.lab_Sem_Mov30)
        Me.pnl_Info_Entidades.Controls.Add(Me.lab_Bloqueado)
        Me.pnl_Info_Entidades.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnl_Info_Entidades.Location = New System.Drawing.Point(1043, 25)
        Me.pnl_Info_Entidades.Name = "pnl_Info_Entidades"
        Me.pnl_Info_Entidades.Size = New System.Drawing.Size(209, 71)
        Me.pnl_Info_Entidades.TabIndex = 22
        Me.pnl_Info_Entidades.Visible = False
        '
        'lab_Sem_Mov90
        '
        Me.lab_Sem_Mov90.AutoSize = True
        Me.lab_Sem_Mov90.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Sem_Mov90.ForeColor = System.Drawing.Color.MediumPurple
        Me.lab_Sem_Mov90.Location = New System.Drawing.Point(6, 53)
        Me.lab_Sem_Mov90.Name = "lab_Sem_Mov90"
        Me.lab_Sem_Mov90.Size = New System.Drawing.Size(199, 13)
        Me.lab_Sem_Mov90.TabIndex = 21
        Me.lab_Sem_Mov90.Text = "Sem Movimento a Mais de 90 Dias"
        '
        'lab_Sem_Mov60
        '
        Me.lab_Sem_Mov60.AutoSize = True
        Me.lab_Sem_Mov60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Sem_Mov60.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.lab_Sem_Mov60.Location = New System.Drawing.Point(6, 37)
        Me.lab_Sem_Mov60.Name = "lab_Sem_Mov60"
        Me.lab_Sem_Mov60.Size = New System.Drawing.Size(199, 13)
        Me.lab_Sem_Mov60.TabIndex = 20
        Me.lab_Sem_Mov60.Text = "Sem Movimento a Mais de 60 Dias"
        '
        'lab_Sem_Mov30
        '
        Me.lab_Sem_Mov30.AutoSize = True
        Me.lab_Sem_Mov30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Sem_Mov30.ForeColor = System.Drawing.Color.LightSalmon
        Me.lab_Sem_Mov30.Location = New System.Drawing.Point(6, 21)
        Me.lab_Sem_Mov30.Name = "lab_Sem_Mov30"
        Me.lab_Sem_Mov30.Size = New System.Drawing.Size(199, 13)
        Me.lab_Sem_Mov30.TabIndex = 19
        Me.lab_Sem_Mov30.Text = "Sem Movimento a Mais de 30 Dias"
        '
        'lab_Bloqueado
        '
        Me.lab_Bloqueado.AutoSize = True
        Me.lab_Bloqueado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Bloqueado.ForeColor = System.Drawing.Color.Red
        Me.lab_Bloqueado.Location = New System.Drawing.Point(6, 5)
        Me.lab_Bloqueado.Name = "lab_Bloqueado"
        Me.lab_Bloqueado.Size = New System.Drawing.Size(66, 13)
        Me.lab_Bloqueado.TabIndex = 18
        Me.lab_Bloqueado.Text = "Bloqueado"
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_MultiSelecao, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Informacao, Me.btnConfigurarColunasGrid, Me.btn_Sair})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1252, 25)
        Me.Nav_Bar.TabIndex = 21
        Me.Nav_Bar.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total de Registros Encontrados"
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.Text = "ToolStripButton1"
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.Text = "ToolStripButton2"
        '
        'btn_MultiSelecao
        '
        Me.btn_MultiSelecao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_MultiSelecao.Image = CType(resources.GetObject("btn_MultiSelecao.Image"), System.Drawing.Image)
        Me.btn_MultiSelecao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_MultiSelecao.Name = "btn_MultiSelecao"
        Me.btn_MultiSelecao.Size = New System.Drawing.Size(23, 22)
        Me.btn_MultiSelecao.Text = "ToolStripButton3"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        Me.BindingNavigatorPositionItem.Font = New System.Drawing.Font("Segoe UI", 9.0!)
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
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
        '
        'btnConfigurarColunasGrid
        '
        Me.btnConfigurarColunasGrid.AccessibleRole = System.Windows.Forms.AccessibleRole.Caret
        Me.btnConfigurarColunasGrid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConfigurarColunasGrid.Image = CType(resources.GetObject("btnConfigurarColunasGrid.Image"), System.Drawing.Image)
        Me.btnConfigurarColunasGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConfigurarColunasGrid.Name = "btnConfigurarColunasGrid"
        Me.btnConfigurarColunasGrid.Size = New System.Drawing.Size(23, 22)
        Me.btnConfigurarColunasGrid.ToolTipText = "Configurar Visualização das Colunas"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.Text = "ToolStripButton4"
        '
        'txt_Texto
        '
        Me.txt_Texto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Texto.Location = New System.Drawing.Point(249, 69)
        Me.txt_Texto.Name = "txt_Texto"
        Me.txt_Texto.Size = New System.Drawing.Size(478, 21)
        Me.txt_Texto.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(246, 53)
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
        Me.cmb_Metodo.Items.AddRange(New Object() {"INICIANDO EM", "CONTENDO", "QUALQUER TEXTO"})
        Me.cmb_Metodo.Location = New System.Drawing.Point(61, 69)
        Me.cmb_Metodo.Name = "cmb_Metodo"
        Me.cmb_Metodo.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Metodo.TabIndex = 3
        '
        'cmb_Campos
        '
        Me.cmb_Campos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Campos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Campos.FormattingEnabled = True
        Me.cmb_Campos.Items.AddRange(New Object() {"CÓDIGO", "ENTIDADE", "CNPJ / CPF", "CIDADE", "CÓD. VENDEDOR", "NOME FANTASIA", "INSC. ESTADUAL", "UF/ESTADO", "TELEFONE", "FAX", "CELULAR", "ENDEREÇO", "NOME VENDEDOR", "GRUPO", "E-MAIL", "COMENTÁRIOS", "BAIRRO", "CÓDIGO DA ENTIDADE", "CÓD. REG. INTERNACIONAL", "CEP"})
        Me.cmb_Campos.Location = New System.Drawing.Point(61, 45)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Campos.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Método"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Campo"
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 344)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1252, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 322)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1252, 22)
        Me.sta_Info.TabIndex = 20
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
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Pesquisa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ENTIDADE, Me.DS_ENTIDADE, Me.DS_FANTASIA, Me.DS_ENDERECO, Me.DS_BAIRRO, Me.DS_CIDADE, Me.DS_UF, Me.NR_CPFCNPJ, Me.DS_GRUPO, Me.NR_IE, Me.DT_ULTIMA_VENDA, Me._DT_ULTIMA_COMPRA, Me._VL_ULTIMA_VENDA, Me._VL_ULTIMA_COMPRA, Me.X_FATURAMENTO_BLOQUEADO_EXTENSO, Me._DS_OBS, Me._VL_LIMITE, Me.NR_DDD, Me.NR_TELEFONE, Me.NR_FAX, Me.NR_DDD_CELULAR, Me.NR_CELULAR, Me.DS_EMAIL, Me.DS_CONTATO, Me._PR_COMISSAO, Me._PR_COMISSAO_SERV, Me.NR_CEP, Me.X_ATIVO_EXTENSO, Me._X_FORNECEDOR_DESPESA, Me._NR_CNH, Me._X_UTILIZA_GRADE_TRIBUTARIA, Me.DS_TIPO, Me.NR_REGISTRO_INTERNACIONAL})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 96)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1252, 226)
        Me.dgv_Pesquisa.TabIndex = 21
        '
        'CD_ENTIDADE
        '
        Me.CD_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTIDADE.DataPropertyName = "CD_ENTIDADE"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_ENTIDADE.FillWeight = 10.15228!
        Me.CD_ENTIDADE.HeaderText = "Cód."
        Me.CD_ENTIDADE.Name = "CD_ENTIDADE"
        Me.CD_ENTIDADE.Width = 40
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.FillWeight = 189.8477!
        Me.DS_ENTIDADE.HeaderText = "Entidade"
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        Me.DS_ENTIDADE.Width = 115
        '
        'DS_FANTASIA
        '
        Me.DS_FANTASIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FANTASIA.DataPropertyName = "DS_FANTASIA"
        Me.DS_FANTASIA.HeaderText = "Fantasia"
        Me.DS_FANTASIA.Name = "DS_FANTASIA"
        Me.DS_FANTASIA.Width = 60
        '
        'DS_ENDERECO
        '
        Me.DS_ENDERECO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ENDERECO.DataPropertyName = "DS_ENDERECO"
        Me.DS_ENDERECO.HeaderText = "Endereço"
        Me.DS_ENDERECO.Name = "DS_ENDERECO"
        Me.DS_ENDERECO.Width = 61
        '
        'DS_BAIRRO
        '
        Me.DS_BAIRRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_BAIRRO.DataPropertyName = "DS_BAIRRO"
        Me.DS_BAIRRO.HeaderText = "Bairro "
        Me.DS_BAIRRO.Name = "DS_BAIRRO"
        Me.DS_BAIRRO.Width = 60
        '
        'DS_CIDADE
        '
        Me.DS_CIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CIDADE.DataPropertyName = "DS_CIDADE"
        Me.DS_CIDADE.HeaderText = "Cidade"
        Me.DS_CIDADE.Name = "DS_CIDADE"
        Me.DS_CIDADE.Width = 61
        '
        'DS_UF
        '
        Me.DS_UF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UF.DataPropertyName = "DS_UF"
        Me.DS_UF.HeaderText = "UF"
        Me.DS_UF.Name = "DS_UF"
        Me.DS_UF.Width = 60
        '
        'NR_CPFCNPJ
        '
        Me.NR_CPFCNPJ.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CPFCNPJ.DataPropertyName = "NR_CPFCNPJ"
        Me.NR_CPFCNPJ.HeaderText = "CNPJ/CPF"
        Me.NR_CPFCNPJ.Name = "NR_CPFCNPJ"
        Me.NR_CPFCNPJ.Width = 61
        '
        'DS_GRUPO
        '
        Me.DS_GRUPO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_GRUPO.DataPropertyName = "DS_GRUPO"
        Me.DS_GRUPO.HeaderText = "Grupo"
        Me.DS_GRUPO.Name = "DS_GRUPO"
        Me.DS_GRUPO.Width = 60
        '
        'NR_IE
        '
        Me.NR_IE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_IE.DataPropertyName = "NR_IE"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.NR_IE.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_IE.HeaderText = "Insc. Estadual"
        Me.NR_IE.Name = "NR_IE"
        Me.NR_IE.Width = 60
        '
        'DT_ULTIMA_VENDA
        '
        Me.DT_ULTIMA_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ULTIMA_VENDA.DataPropertyName = "DT_ULTIMA_VENDA"
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.DT_ULTIMA_VENDA.DefaultCellStyle = DataGridViewCellStyle5
        Me.DT_ULTIMA_VENDA.HeaderText = "Dt. Últ. Venda"
        Me.DT_ULTIMA_VENDA.Name = "DT_ULTIMA_VENDA"
        Me.DT_ULTIMA_VENDA.Visible = False
        '
        '_DT_ULTIMA_COMPRA
        '
        Me._DT_ULTIMA_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._DT_ULTIMA_COMPRA.DataPropertyName = "DT_ULTIMA_COMPRA"
        DataGridViewCellStyle6.Format = "d"
        DataGridViewCellStyle6.NullValue = Nothing
        Me._DT_ULTIMA_COMPRA.DefaultCellStyle = DataGridViewCellStyle6
        Me._DT_ULTIMA_COMPRA.HeaderText = "Dt. Últ. Compra"
        Me._DT_ULTIMA_COMPRA.Name = "_DT_ULTIMA_COMPRA"
        Me._DT_ULTIMA_COMPRA.Visible = False
        '
        '_VL_ULTIMA_VENDA
        '
        Me._VL_ULTIMA_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._VL_ULTIMA_VENDA.DataPropertyName = "VL_ULTIMA_VENDA"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me._VL_ULTIMA_VENDA.DefaultCellStyle = DataGridViewCellStyle7
        Me._VL_ULTIMA_VENDA.HeaderText = "Vl. Últ. Venda"
        Me._VL_ULTIMA_VENDA.Name = "_VL_ULTIMA_VENDA"
        Me._VL_ULTIMA_VENDA.Visible = False
        '
        '_VL_ULTIMA_COMPRA
        '
        Me._VL_ULTIMA_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._VL_ULTIMA_COMPRA.DataPropertyName = "VL_ULTIMA_COMPRA"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me._VL_ULTIMA_COMPRA.DefaultCellStyle = DataGridViewCellStyle8
        Me._VL_ULTIMA_COMPRA.HeaderText = "Vl. Últ. Compra"
        Me._VL_ULTIMA_COMPRA.Name = "_VL_ULTIMA_COMPRA"
        Me._VL_ULTIMA_COMPRA.Visible = False
        '
        'X_FATURAMENTO_BLOQUEADO_EXTENSO
        '
        Me.X_FATURAMENTO_BLOQUEADO_EXTENSO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_FATURAMENTO_BLOQUEADO_EXTENSO.DataPropertyName = "X_FATURAMENTO_BLOQUEADO_EXTENSO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.X_FATURAMENTO_BLOQUEADO_EXTENSO.DefaultCellStyle = DataGridViewCellStyle9
        Me.X_FATURAMENTO_BLOQUEADO_EXTENSO.HeaderText = "Bloq."
        Me.X_FATURAMENTO_BLOQUEADO_EXTENSO.Name = "X_FATURAMENTO_BLOQUEADO_EXTENSO"
        Me.X_FATURAMENTO_BLOQUEADO_EXTENSO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_FATURAMENTO_BLOQUEADO_EXTENSO.Width = 61
        '
        '_DS_OBS
        '
        Me._DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._DS_OBS.DataPropertyName = "DS_OBS"
        Me._DS_OBS.HeaderText = "DS_OBS"
        Me._DS_OBS.Name = "_DS_OBS"
        Me._DS_OBS.Visible = False
        '
        '_VL_LIMITE
        '
        Me._VL_LIMITE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._VL_LIMITE.DataPropertyName = "VL_LIMITE"
        Me._VL_LIMITE.HeaderText = "VL_LIMITE"
        Me._VL_LIMITE.Name = "_VL_LIMITE"
        Me._VL_LIMITE.Visible = False
        '
        'NR_DDD
        '
        Me.NR_DDD.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DDD.DataPropertyName = "NR_DDD"
        Me.NR_DDD.HeaderText = "DDD"
        Me.NR_DDD.Name = "NR_DDD"
        Me.NR_DDD.Width = 60
        '
        'NR_TELEFONE
        '
        Me.NR_TELEFONE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_TELEFONE.DataPropertyName = "NR_TELEFONE"
        Me.NR_TELEFONE.HeaderText = "Telefone"
        Me.NR_TELEFONE.Name = "NR_TELEFONE"
        Me.NR_TELEFONE.Width = 61
        '
        'NR_FAX
        '
        Me.NR_FAX.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_FAX.DataPropertyName = "NR_FAX"
        Me.NR_FAX.HeaderText = "Fax"
        Me.NR_FAX.Name = "NR_FAX"
        Me.NR_FAX.Width = 60
        '
        'NR_DDD_CELULAR
        '
        Me.NR_DDD_CELULAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DDD_CELULAR.DataPropertyName = "NR_DDD_CELULAR"
        Me.NR_DDD_CELULAR.HeaderText = "DDD"
        Me.NR_DDD_CELULAR.Name = "NR_DDD_CELULAR"
        Me.NR_DDD_CELULAR.Width = 61
        '
        'NR_CELULAR
        '
        Me.NR_CELULAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CELULAR.DataPropertyName = "NR_CELULAR"
        Me.NR_CELULAR.HeaderText = "Celular"
        Me.NR_CELULAR.Name = "NR_CELULAR"
        Me.NR_CELULAR.Width = 60
        '
        'DS_EMAIL
        '
        Me.DS_EMAIL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_EMAIL.DataPropertyName = "DS_EMAIL"
        Me.DS_EMAIL.HeaderText = "Email"
        Me.DS_EMAIL.Name = "DS_EMAIL"
        Me.DS_EMAIL.Width = 61
        '
        'DS_CONTATO
        '
        Me.DS_CONTATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTATO.DataPropertyName = "DS_CONTATO"
        Me.DS_CONTATO.HeaderText = "Contato"
        Me.DS_CONTATO.Name = "DS_CONTATO"
        Me.DS_CONTATO.ReadOnly = True
        Me.DS_CONTATO.Width = 60
        '
        '_PR_COMISSAO
        '
        Me._PR_COMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._PR_COMISSAO.DataPropertyName = "PR_COMISSAO"
        Me._PR_COMISSAO.HeaderText = "PR_COMISSAO"
        Me._PR_COMISSAO.Name = "_PR_COMISSAO"
        Me._PR_COMISSAO.Visible = False
        '
        '_PR_COMISSAO_SERV
        '
        Me._PR_COMISSAO_SERV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._PR_COMISSAO_SERV.DataPropertyName = "PR_COMISSAO_SERV"
        Me._PR_COMISSAO_SERV.HeaderText = "PR_COMISSAO_SERV"
        Me._PR_COMISSAO_SERV.Name = "_PR_COMISSAO_SERV"
        Me._PR_COMISSAO_SERV.Visible = False
        '
        'NR_CEP
        '
        Me.NR_CEP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CEP.DataPropertyName = "NR_CEP"
        Me.NR_CEP.HeaderText = "CEP"
        Me.NR_CEP.Name = "NR_CEP"
        Me.NR_CEP.Visible = False
        '
        'X_ATIVO_EXTENSO
        '
        Me.X_ATIVO_EXTENSO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ATIVO_EXTENSO.DataPropertyName = "X_ATIVO_EXTENSO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.X_ATIVO_EXTENSO.DefaultCellStyle = DataGridViewCellStyle10
        Me.X_ATIVO_EXTENSO.HeaderText = "Ativo"
        Me.X_ATIVO_EXTENSO.Name = "X_ATIVO_EXTENSO"
        Me.X_ATIVO_EXTENSO.Width = 61
        '
        '_X_FORNECEDOR_DESPESA
        '
        Me._X_FORNECEDOR_DESPESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._X_FORNECEDOR_DESPESA.DataPropertyName = "X_FORNECEDOR_DESPESA"
        Me._X_FORNECEDOR_DESPESA.HeaderText = "X_FORNECEDOR_DESPESA"
        Me._X_FORNECEDOR_DESPESA.Name = "_X_FORNECEDOR_DESPESA"
        Me._X_FORNECEDOR_DESPESA.Visible = False
        '
        '_NR_CNH
        '
        Me._NR_CNH.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._NR_CNH.DataPropertyName = "NR_CNH"
        Me._NR_CNH.HeaderText = "NR_CNH"
        Me._NR_CNH.Name = "_NR_CNH"
        Me._NR_CNH.Visible = False
        '
        '_X_UTILIZA_GRADE_TRIBUTARIA
        '
        Me._X_UTILIZA_GRADE_TRIBUTARIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._X_UTILIZA_GRADE_TRIBUTARIA.DataPropertyName = "X_UTILIZA_GRADE_TRIBUTARIA"
        Me._X_UTILIZA_GRADE_TRIBUTARIA.HeaderText = "X_UTILIZA_GRADE_TRIBUTARIA"
        Me._X_UTILIZA_GRADE_TRIBUTARIA.Name = "_X_UTILIZA_GRADE_TRIBUTARIA"
        Me._X_UTILIZA_GRADE_TRIBUTARIA.ReadOnly = True
        Me._X_UTILIZA_GRADE_TRIBUTARIA.Visible = False
        '
        'DS_TIPO
        '
        Me.DS_TIPO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TIPO.DataPropertyName = "DS_TIPO"
        Me.DS_TIPO.HeaderText = "Tipo Ent."
        Me.DS_TIPO.Name = "DS_TIPO"
        Me.DS_TIPO.ReadOnly = True
        Me.DS_TIPO.Width = 60
        '
        'NR_REGISTRO_INTERNACIONAL
        '
        Me.NR_REGISTRO_INTERNACIONAL.DataPropertyName = "NR_REGISTRO_INTERNACIONAL"
        Me.NR_REGISTRO_INTERNACIONAL.HeaderText = "Código de Registro Internacional"
        Me.NR_REGISTRO_INTERNACIONAL.Name = "NR_REGISTRO_INTERNACIONAL"
        '
        'frm_PesqEntidades
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1252, 344)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.Name = "frm_PesqEntidades"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pesquisa Entidades"
        Me.pnl_Filtros_Pesquisa.ResumeLayout(False)
        Me.pnl_Filtros_Pesquisa.PerformLayout()
        Me.pnl_Info_Entidades.ResumeLayout(False)
        Me.pnl_Info_Entidades.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
