<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Notas_Tecnicas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Notas_Tecnicas))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.pnl_Mensagem = New System.Windows.Forms.Panel()
        Me.txt_Nota_Tecnica = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.dgv_Notas_Tecnicas = New System.Windows.Forms.DataGridView()
        Me.X_LEU_NOTA_TECNICA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LEITURA_NOTA_TECNICA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LEITURA_NOTA_TECNICA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID_NOTA_TECNICA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_NOTA_TECNICA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TITULO_NOTA_TECNICA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LINK_NOTA_TECNICA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CONTEUDO_NOTA_TECNICA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CHAMADA_NOTA_TECNICA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AUTOR_NOTA_TECNICA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_LEITURA_NOTA_TECNICA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_USUARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.pnl_Mensagem.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        CType(Me.dgv_Notas_Tecnicas, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.separador4})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1789, 25)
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
        'pnl_Mensagem
        '
        Me.pnl_Mensagem.Controls.Add(Me.txt_Nota_Tecnica)
        Me.pnl_Mensagem.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Mensagem.Location = New System.Drawing.Point(0, 437)
        Me.pnl_Mensagem.Name = "pnl_Mensagem"
        Me.pnl_Mensagem.Size = New System.Drawing.Size(1789, 285)
        Me.pnl_Mensagem.TabIndex = 2
        '
        'txt_Nota_Tecnica
        '
        Me.txt_Nota_Tecnica.BackColor = System.Drawing.Color.White
        Me.txt_Nota_Tecnica.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Nota_Tecnica.Location = New System.Drawing.Point(0, 0)
        Me.txt_Nota_Tecnica.Multiline = True
        Me.txt_Nota_Tecnica.Name = "txt_Nota_Tecnica"
        Me.txt_Nota_Tecnica.ReadOnly = True
        Me.txt_Nota_Tecnica.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt_Nota_Tecnica.Size = New System.Drawing.Size(1789, 285)
        Me.txt_Nota_Tecnica.TabIndex = 0
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.dgv_Notas_Tecnicas)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1789, 412)
        Me.pnl_Principal.TabIndex = 3
        '
        'dgv_Notas_Tecnicas
        '
        Me.dgv_Notas_Tecnicas.AllowUserToAddRows = False
        Me.dgv_Notas_Tecnicas.AllowUserToDeleteRows = False
        Me.dgv_Notas_Tecnicas.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.NullValue = "''"
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Notas_Tecnicas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Notas_Tecnicas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Notas_Tecnicas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_LEU_NOTA_TECNICA, Me.CD_LEITURA_NOTA_TECNICA, Me.DS_LEITURA_NOTA_TECNICA, Me.CD_ID_NOTA_TECNICA, Me.DT_NOTA_TECNICA, Me.TITULO_NOTA_TECNICA, Me.LINK_NOTA_TECNICA, Me.CONTEUDO_NOTA_TECNICA, Me.CHAMADA_NOTA_TECNICA, Me.AUTOR_NOTA_TECNICA, Me.DT_LEITURA_NOTA_TECNICA, Me.CD_USUARIO, Me.CD_ID})
        Me.dgv_Notas_Tecnicas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Notas_Tecnicas.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Notas_Tecnicas.Name = "dgv_Notas_Tecnicas"
        Me.dgv_Notas_Tecnicas.ReadOnly = True
        Me.dgv_Notas_Tecnicas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Notas_Tecnicas.Size = New System.Drawing.Size(1789, 412)
        Me.dgv_Notas_Tecnicas.TabIndex = 1
        '
        'X_LEU_NOTA_TECNICA
        '
        Me.X_LEU_NOTA_TECNICA.DataPropertyName = "X_LEU_NOTA_TECNICA"
        Me.X_LEU_NOTA_TECNICA.HeaderText = "X_LEU_NOTA_TECNICA"
        Me.X_LEU_NOTA_TECNICA.Name = "X_LEU_NOTA_TECNICA"
        Me.X_LEU_NOTA_TECNICA.ReadOnly = True
        Me.X_LEU_NOTA_TECNICA.Visible = False
        '
        'CD_LEITURA_NOTA_TECNICA
        '
        Me.CD_LEITURA_NOTA_TECNICA.DataPropertyName = "CD_LEITURA_NOTA_TECNICA"
        Me.CD_LEITURA_NOTA_TECNICA.HeaderText = "CD_LEITURA_NOTA_TECNICA"
        Me.CD_LEITURA_NOTA_TECNICA.Name = "CD_LEITURA_NOTA_TECNICA"
        Me.CD_LEITURA_NOTA_TECNICA.ReadOnly = True
        Me.CD_LEITURA_NOTA_TECNICA.Visible = False
        '
        'DS_LEITURA_NOTA_TECNICA
        '
        Me.DS_LEITURA_NOTA_TECNICA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LEITURA_NOTA_TECNICA.DataPropertyName = "DS_LEITURA_NOTA_TECNICA"
        Me.DS_LEITURA_NOTA_TECNICA.HeaderText = "Lida"
        Me.DS_LEITURA_NOTA_TECNICA.Name = "DS_LEITURA_NOTA_TECNICA"
        Me.DS_LEITURA_NOTA_TECNICA.ReadOnly = True
        Me.DS_LEITURA_NOTA_TECNICA.Width = 50
        '
        'CD_ID_NOTA_TECNICA
        '
        Me.CD_ID_NOTA_TECNICA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ID_NOTA_TECNICA.DataPropertyName = "CD_ID_NOTA_TECNICA"
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CD_ID_NOTA_TECNICA.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ID_NOTA_TECNICA.HeaderText = "Número de Aviso"
        Me.CD_ID_NOTA_TECNICA.Name = "CD_ID_NOTA_TECNICA"
        Me.CD_ID_NOTA_TECNICA.ReadOnly = True
        Me.CD_ID_NOTA_TECNICA.Width = 130
        '
        'DT_NOTA_TECNICA
        '
        Me.DT_NOTA_TECNICA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_NOTA_TECNICA.DataPropertyName = "DT_NOTA_TECNICA"
        Me.DT_NOTA_TECNICA.HeaderText = "Data de Publicação"
        Me.DT_NOTA_TECNICA.Name = "DT_NOTA_TECNICA"
        Me.DT_NOTA_TECNICA.ReadOnly = True
        Me.DT_NOTA_TECNICA.Width = 160
        '
        'TITULO_NOTA_TECNICA
        '
        Me.TITULO_NOTA_TECNICA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.TITULO_NOTA_TECNICA.DataPropertyName = "TITULO_NOTA_TECNICA"
        Me.TITULO_NOTA_TECNICA.HeaderText = "Assunto"
        Me.TITULO_NOTA_TECNICA.Name = "TITULO_NOTA_TECNICA"
        Me.TITULO_NOTA_TECNICA.ReadOnly = True
        '
        'LINK_NOTA_TECNICA
        '
        Me.LINK_NOTA_TECNICA.DataPropertyName = "LINK_NOTA_TECNICA"
        Me.LINK_NOTA_TECNICA.HeaderText = "LINK_NOTA_TECNICA"
        Me.LINK_NOTA_TECNICA.Name = "LINK_NOTA_TECNICA"
        Me.LINK_NOTA_TECNICA.ReadOnly = True
        Me.LINK_NOTA_TECNICA.Visible = False
        '
        'CONTEUDO_NOTA_TECNICA
        '
        Me.CONTEUDO_NOTA_TECNICA.DataPropertyName = "CONTEUDO_NOTA_TECNICA"
        Me.CONTEUDO_NOTA_TECNICA.HeaderText = "CONTEUDO_NOTA_TECNICA"
        Me.CONTEUDO_NOTA_TECNICA.Name = "CONTEUDO_NOTA_TECNICA"
        Me.CONTEUDO_NOTA_TECNICA.ReadOnly = True
        Me.CONTEUDO_NOTA_TECNICA.Visible = False
        '
        'CHAMADA_NOTA_TECNICA
        '
        Me.CHAMADA_NOTA_TECNICA.DataPropertyName = "CHAMADA_NOTA_TECNICA"
        Me.CHAMADA_NOTA_TECNICA.HeaderText = "CHAMADA_NOTA_TECNICA"
        Me.CHAMADA_NOTA_TECNICA.Name = "CHAMADA_NOTA_TECNICA"
        Me.CHAMADA_NOTA_TECNICA.ReadOnly = True
        Me.CHAMADA_NOTA_TECNICA.Visible = False
        '
        'AUTOR_NOTA_TECNICA
        '
        Me.AUTOR_NOTA_TECNICA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AUTOR_NOTA_TECNICA.DataPropertyName = "AUTOR_NOTA_TECNICA"
        Me.AUTOR_NOTA_TECNICA.HeaderText = "Autor"
        Me.AUTOR_NOTA_TECNICA.Name = "AUTOR_NOTA_TECNICA"
        Me.AUTOR_NOTA_TECNICA.ReadOnly = True
        Me.AUTOR_NOTA_TECNICA.Width = 300
        '
        'DT_LEITURA_NOTA_TECNICA
        '
        Me.DT_LEITURA_NOTA_TECNICA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_LEITURA_NOTA_TECNICA.DataPropertyName = "DT_LEITURA_NOTA_TECNICA"
        Me.DT_LEITURA_NOTA_TECNICA.HeaderText = "Data de Leitura"
        Me.DT_LEITURA_NOTA_TECNICA.Name = "DT_LEITURA_NOTA_TECNICA"
        Me.DT_LEITURA_NOTA_TECNICA.ReadOnly = True
        Me.DT_LEITURA_NOTA_TECNICA.Width = 180
        '
        'CD_USUARIO
        '
        Me.CD_USUARIO.DataPropertyName = "CD_USUARIO"
        Me.CD_USUARIO.HeaderText = "CD_USUARIO"
        Me.CD_USUARIO.Name = "CD_USUARIO"
        Me.CD_USUARIO.ReadOnly = True
        Me.CD_USUARIO.Visible = False
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.ReadOnly = True
        Me.CD_ID.Visible = False
        '
        'frm_Notas_Tecnicas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1789, 722)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Mensagem)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Notas_Tecnicas"
        Me.Tag = "2"
        Me.Text = "Notas Técnicas"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.pnl_Mensagem.ResumeLayout(False)
        Me.pnl_Mensagem.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        CType(Me.dgv_Notas_Tecnicas, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents pnl_Mensagem As System.Windows.Forms.Panel
    Friend WithEvents txt_Nota_Tecnica As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents dgv_Notas_Tecnicas As System.Windows.Forms.DataGridView
    Friend WithEvents X_LEU_NOTA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents CD_LEITURA_NOTA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents DS_LEITURA_NOTA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID_NOTA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents DT_NOTA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents TITULO_NOTA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents LINK_NOTA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents CONTEUDO_NOTA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents CHAMADA_NOTA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents AUTOR_NOTA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents DT_LEITURA_NOTA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents CD_USUARIO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
End Class
