<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_NFe_Consulta_Documentos_Destinados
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_NFe_Consulta_Documentos_Destinados))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Atualizar_NSU = New System.Windows.Forms.ToolStripButton()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.gb_Filtro_Dados = New System.Windows.Forms.GroupBox()
        Me.txt_DtEmissao_Inicial = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_Filtrar_Dados = New System.Windows.Forms.Button()
        Me.txt_VlFinal = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_VlInicial = New System.Windows.Forms.TextBox()
        Me.txt_Emitente = New System.Windows.Forms.TextBox()
        Me.txt_NrDocumento_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao_Final = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_NrDocumento_Final = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btn_NSU = New System.Windows.Forms.Button()
        Me.txt_NrUltimo_NSU = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Emissor_NFE = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Tipo_NFE = New System.Windows.Forms.ComboBox()
        Me.pnl_Totais = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl_VlTotal_Entrada = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_VlTotal_Saida = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_VlTotal = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.nNF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chNFe = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.dEmi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CNPJ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.xNome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vNF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpNF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSitNFe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dhRecbto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSitConf = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IM_DOWNLOAD = New System.Windows.Forms.DataGridViewImageColumn()
        Me.IM_MANIFESTO = New System.Windows.Forms.DataGridViewImageColumn()
        Me.IM_IMPORTAR = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn3 = New System.Windows.Forms.DataGridViewImageColumn()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.gb_Filtro_Dados.SuspendLayout()
        Me.pnl_Totais.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nav_Bar
        '
        Me.nav_Bar.AddNewItem = Nothing
        Me.nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar.CountItem = Me.ToolStripLabel1
        Me.nav_Bar.DeleteItem = Nothing
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.ToolStripSeparator5, Me.btn_Imprimir, Me.btn_Ajuda, Me.btn_Informacao, Me.ToolStripSeparator4, Me.btn_Sair, Me.separador1, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripSeparator3, Me.ProgressBar, Me.btn_Nenhum, Me.btn_Todos, Me.ToolStripSeparator6, Me.btn_Atualizar_NSU})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton3
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton6
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton5
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton4
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1458, 25)
        Me.nav_Bar.TabIndex = 0
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel1.Text = "of {0}"
        Me.ToolStripLabel1.ToolTipText = "Total number de items"
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.ToolTipText = "Ajuda"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.ToolTipText = "Limpar Campos"
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.ToolTipText = "Gerar Arquivo Remessa dos Titulos Selecionados"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Move first"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "Move previous"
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
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton5.Text = "Move next"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton6.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton6.Text = "Move last"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ProgressBar
        '
        Me.ProgressBar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(250, 22)
        Me.ProgressBar.Visible = False
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos os Lançamentos"
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos os Lançamentos"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Atualizar_NSU
        '
        Me.btn_Atualizar_NSU.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Atualizar_NSU.Image = CType(resources.GetObject("btn_Atualizar_NSU.Image"), System.Drawing.Image)
        Me.btn_Atualizar_NSU.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Atualizar_NSU.Name = "btn_Atualizar_NSU"
        Me.btn_Atualizar_NSU.Size = New System.Drawing.Size(23, 22)
        Me.btn_Atualizar_NSU.ToolTipText = "Atualizar NSU NF-e Vinculadas no Sistema"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.Controls.Add(Me.gb_Filtro_Dados)
        Me.pnl_Principal.Controls.Add(Me.btn_NSU)
        Me.pnl_Principal.Controls.Add(Me.txt_NrUltimo_NSU)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.cmb_Emissor_NFE)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.cmb_Tipo_NFE)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1458, 266)
        Me.pnl_Principal.TabIndex = 1
        '
        'gb_Filtro_Dados
        '
        Me.gb_Filtro_Dados.Controls.Add(Me.txt_DtEmissao_Inicial)
        Me.gb_Filtro_Dados.Controls.Add(Me.Label6)
        Me.gb_Filtro_Dados.Controls.Add(Me.btn_Filtrar_Dados)
        Me.gb_Filtro_Dados.Controls.Add(Me.txt_VlFinal)
        Me.gb_Filtro_Dados.Controls.Add(Me.Label2)
        Me.gb_Filtro_Dados.Controls.Add(Me.txt_VlInicial)
        Me.gb_Filtro_Dados.Controls.Add(Me.txt_Emitente)
        Me.gb_Filtro_Dados.Controls.Add(Me.txt_NrDocumento_Inicial)
        Me.gb_Filtro_Dados.Controls.Add(Me.txt_DtEmissao_Final)
        Me.gb_Filtro_Dados.Controls.Add(Me.Label13)
        Me.gb_Filtro_Dados.Controls.Add(Me.Label8)
        Me.gb_Filtro_Dados.Controls.Add(Me.txt_NrDocumento_Final)
        Me.gb_Filtro_Dados.Controls.Add(Me.Label12)
        Me.gb_Filtro_Dados.Location = New System.Drawing.Point(12, 100)
        Me.gb_Filtro_Dados.Name = "gb_Filtro_Dados"
        Me.gb_Filtro_Dados.Size = New System.Drawing.Size(1434, 150)
        Me.gb_Filtro_Dados.TabIndex = 4
        Me.gb_Filtro_Dados.TabStop = False
        Me.gb_Filtro_Dados.Text = " Filtro de Dados - Após Consulta Documentos Destinados NF-e "
        '
        'txt_DtEmissao_Inicial
        '
        Me.txt_DtEmissao_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Inicial.Location = New System.Drawing.Point(179, 20)
        Me.txt_DtEmissao_Inicial.Name = "txt_DtEmissao_Inicial"
        Me.txt_DtEmissao_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Inicial.TabIndex = 0
        Me.txt_DtEmissao_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(112, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 260
        Me.Label6.Text = "Valor de"
        '
        'btn_Filtrar_Dados
        '
        Me.btn_Filtrar_Dados.Location = New System.Drawing.Point(179, 119)
        Me.btn_Filtrar_Dados.Name = "btn_Filtrar_Dados"
        Me.btn_Filtrar_Dados.Size = New System.Drawing.Size(111, 23)
        Me.btn_Filtrar_Dados.TabIndex = 7
        Me.btn_Filtrar_Dados.Text = "Filtrar Dados"
        Me.btn_Filtrar_Dados.UseVisualStyleBackColor = True
        '
        'txt_VlFinal
        '
        Me.txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFinal.Location = New System.Drawing.Point(288, 44)
        Me.txt_VlFinal.Name = "txt_VlFinal"
        Me.txt_VlFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFinal.TabIndex = 3
        Me.txt_VlFinal.Text = "0,00"
        Me.txt_VlFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(109, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 253
        Me.Label2.Text = "Emitente"
        '
        'txt_VlInicial
        '
        Me.txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlInicial.Location = New System.Drawing.Point(179, 44)
        Me.txt_VlInicial.Name = "txt_VlInicial"
        Me.txt_VlInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlInicial.TabIndex = 2
        Me.txt_VlInicial.Text = "0,00"
        Me.txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Emitente
        '
        Me.txt_Emitente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Emitente.Location = New System.Drawing.Point(178, 92)
        Me.txt_Emitente.Name = "txt_Emitente"
        Me.txt_Emitente.Size = New System.Drawing.Size(342, 21)
        Me.txt_Emitente.TabIndex = 6
        Me.txt_Emitente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Inicial
        '
        Me.txt_NrDocumento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Inicial.Location = New System.Drawing.Point(179, 68)
        Me.txt_NrDocumento_Inicial.Name = "txt_NrDocumento_Inicial"
        Me.txt_NrDocumento_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Inicial.TabIndex = 4
        Me.txt_NrDocumento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao_Final
        '
        Me.txt_DtEmissao_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Final.Location = New System.Drawing.Point(288, 20)
        Me.txt_DtEmissao_Final.Name = "txt_DtEmissao_Final"
        Me.txt_DtEmissao_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Final.TabIndex = 1
        Me.txt_DtEmissao_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(72, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(86, 13)
        Me.Label13.TabIndex = 262
        Me.Label13.Text = "Data Emissão de"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(57, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(101, 13)
        Me.Label8.TabIndex = 261
        Me.Label8.Text = "Número Documento"
        '
        'txt_NrDocumento_Final
        '
        Me.txt_NrDocumento_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Final.Location = New System.Drawing.Point(288, 68)
        Me.txt_NrDocumento_Final.Name = "txt_NrDocumento_Final"
        Me.txt_NrDocumento_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Final.TabIndex = 5
        Me.txt_NrDocumento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(270, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 263
        Me.Label12.Text = "à"
        '
        'btn_NSU
        '
        Me.btn_NSU.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NSU.Location = New System.Drawing.Point(277, 13)
        Me.btn_NSU.Name = "btn_NSU"
        Me.btn_NSU.Size = New System.Drawing.Size(25, 23)
        Me.btn_NSU.TabIndex = 1
        Me.btn_NSU.Text = "..."
        Me.btn_NSU.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_NSU.UseVisualStyleBackColor = True
        '
        'txt_NrUltimo_NSU
        '
        Me.txt_NrUltimo_NSU.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrUltimo_NSU.Location = New System.Drawing.Point(191, 14)
        Me.txt_NrUltimo_NSU.Name = "txt_NrUltimo_NSU"
        Me.txt_NrUltimo_NSU.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrUltimo_NSU.TabIndex = 0
        Me.txt_NrUltimo_NSU.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(111, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 249
        Me.Label1.Text = "Última NSU"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(86, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 110
        Me.Label5.Text = "Emissor da NF-e"
        '
        'cmb_Emissor_NFE
        '
        Me.cmb_Emissor_NFE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Emissor_NFE.Enabled = False
        Me.cmb_Emissor_NFE.FormattingEnabled = True
        Me.cmb_Emissor_NFE.Items.AddRange(New Object() {"0 - Todos os Emitentes / Remetentes", "1 - Excluir CNPJ-Base do destinatário (não Exibir Notas Fiscais de Transferência entre Filiais)"})
        Me.cmb_Emissor_NFE.Location = New System.Drawing.Point(191, 63)
        Me.cmb_Emissor_NFE.Name = "cmb_Emissor_NFE"
        Me.cmb_Emissor_NFE.Size = New System.Drawing.Size(802, 21)
        Me.cmb_Emissor_NFE.TabIndex = 3
        Me.cmb_Emissor_NFE.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(33, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 13)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "Tipo NF-e a ser Consultada"
        '
        'cmb_Tipo_NFE
        '
        Me.cmb_Tipo_NFE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_NFE.Enabled = False
        Me.cmb_Tipo_NFE.FormattingEnabled = True
        Me.cmb_Tipo_NFE.Items.AddRange(New Object() {"0 - Todas as NF-e", "1 - NF-e sem Manifestação do Destinatário (Desconhecimento da operação, Operação não Realizada ou Confirmação da Operação)", "2 - NF-e sem Manifestação do Destinatário (Ciência da Operação, Desconhecimento da operação, Operação não Realizada, Confirmação da Operação)"})
        Me.cmb_Tipo_NFE.Location = New System.Drawing.Point(191, 39)
        Me.cmb_Tipo_NFE.Name = "cmb_Tipo_NFE"
        Me.cmb_Tipo_NFE.Size = New System.Drawing.Size(802, 21)
        Me.cmb_Tipo_NFE.TabIndex = 2
        Me.cmb_Tipo_NFE.TabStop = False
        '
        'pnl_Totais
        '
        Me.pnl_Totais.Controls.Add(Me.Label9)
        Me.pnl_Totais.Controls.Add(Me.lbl_VlTotal_Entrada)
        Me.pnl_Totais.Controls.Add(Me.Label7)
        Me.pnl_Totais.Controls.Add(Me.lbl_VlTotal_Saida)
        Me.pnl_Totais.Controls.Add(Me.Label3)
        Me.pnl_Totais.Controls.Add(Me.lbl_VlTotal)
        Me.pnl_Totais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Totais.Location = New System.Drawing.Point(0, 647)
        Me.pnl_Totais.Name = "pnl_Totais"
        Me.pnl_Totais.Size = New System.Drawing.Size(1458, 44)
        Me.pnl_Totais.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(17, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 13)
        Me.Label9.TabIndex = 255
        Me.Label9.Text = "Totais Entradas"
        '
        'lbl_VlTotal_Entrada
        '
        Me.lbl_VlTotal_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlTotal_Entrada.Location = New System.Drawing.Point(14, 25)
        Me.lbl_VlTotal_Entrada.Name = "lbl_VlTotal_Entrada"
        Me.lbl_VlTotal_Entrada.Size = New System.Drawing.Size(85, 13)
        Me.lbl_VlTotal_Entrada.TabIndex = 254
        Me.lbl_VlTotal_Entrada.Text = "0,00"
        Me.lbl_VlTotal_Entrada.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(187, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 13)
        Me.Label7.TabIndex = 253
        Me.Label7.Text = "Totais Saídas"
        '
        'lbl_VlTotal_Saida
        '
        Me.lbl_VlTotal_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlTotal_Saida.Location = New System.Drawing.Point(172, 25)
        Me.lbl_VlTotal_Saida.Name = "lbl_VlTotal_Saida"
        Me.lbl_VlTotal_Saida.Size = New System.Drawing.Size(85, 13)
        Me.lbl_VlTotal_Saida.TabIndex = 252
        Me.lbl_VlTotal_Saida.Text = "0,00"
        Me.lbl_VlTotal_Saida.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(345, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 251
        Me.Label3.Text = "Total Geral"
        '
        'lbl_VlTotal
        '
        Me.lbl_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlTotal.Location = New System.Drawing.Point(319, 25)
        Me.lbl_VlTotal.Name = "lbl_VlTotal"
        Me.lbl_VlTotal.Size = New System.Drawing.Size(85, 13)
        Me.lbl_VlTotal.TabIndex = 250
        Me.lbl_VlTotal.Text = "0,00"
        Me.lbl_VlTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.nNF, Me.chNFe, Me.dEmi, Me.CNPJ, Me.xNome, Me.IE, Me.vNF, Me.tpNF, Me.cSitNFe, Me.dhRecbto, Me.cSitConf, Me.IM_DOWNLOAD, Me.IM_MANIFESTO, Me.IM_IMPORTAR})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 291)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1458, 356)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'nNF
        '
        Me.nNF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.nNF.DataPropertyName = "nNF"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.nNF.DefaultCellStyle = DataGridViewCellStyle1
        Me.nNF.HeaderText = "Docto."
        Me.nNF.Name = "nNF"
        Me.nNF.ReadOnly = True
        Me.nNF.Width = 60
        '
        'chNFe
        '
        Me.chNFe.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.chNFe.DataPropertyName = "chNFe"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.chNFe.DefaultCellStyle = DataGridViewCellStyle2
        Me.chNFe.HeaderText = "Chave NF-e"
        Me.chNFe.Name = "chNFe"
        Me.chNFe.ReadOnly = True
        Me.chNFe.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.chNFe.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.chNFe.Width = 285
        '
        'dEmi
        '
        Me.dEmi.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dEmi.DataPropertyName = "dEmi"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.dEmi.DefaultCellStyle = DataGridViewCellStyle3
        Me.dEmi.HeaderText = "Emissão"
        Me.dEmi.Name = "dEmi"
        Me.dEmi.ReadOnly = True
        Me.dEmi.Width = 80
        '
        'CNPJ
        '
        Me.CNPJ.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CNPJ.DataPropertyName = "CNPJ"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.CNPJ.DefaultCellStyle = DataGridViewCellStyle4
        Me.CNPJ.HeaderText = "CNPJ"
        Me.CNPJ.Name = "CNPJ"
        Me.CNPJ.Width = 110
        '
        'xNome
        '
        Me.xNome.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.xNome.DataPropertyName = "xNome"
        Me.xNome.HeaderText = "Emitente"
        Me.xNome.Name = "xNome"
        Me.xNome.ReadOnly = True
        '
        'IE
        '
        Me.IE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.IE.DataPropertyName = "IE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.IE.DefaultCellStyle = DataGridViewCellStyle5
        Me.IE.HeaderText = "IE. Emitente"
        Me.IE.Name = "IE"
        Me.IE.ReadOnly = True
        Me.IE.Width = 75
        '
        'vNF
        '
        Me.vNF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.vNF.DataPropertyName = "vNF"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.vNF.DefaultCellStyle = DataGridViewCellStyle6
        Me.vNF.HeaderText = "Vl. Total"
        Me.vNF.Name = "vNF"
        Me.vNF.ReadOnly = True
        Me.vNF.Width = 85
        '
        'tpNF
        '
        Me.tpNF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.tpNF.DataPropertyName = "tpNF"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.tpNF.DefaultCellStyle = DataGridViewCellStyle7
        Me.tpNF.HeaderText = "Tipo"
        Me.tpNF.Name = "tpNF"
        Me.tpNF.ReadOnly = True
        Me.tpNF.Width = 60
        '
        'cSitNFe
        '
        Me.cSitNFe.DataPropertyName = "cSitNFe"
        Me.cSitNFe.HeaderText = "Situação NF-e"
        Me.cSitNFe.Name = "cSitNFe"
        Me.cSitNFe.Width = 99
        '
        'dhRecbto
        '
        Me.dhRecbto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dhRecbto.DataPropertyName = "dhRecbto"
        DataGridViewCellStyle8.Format = "G"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.dhRecbto.DefaultCellStyle = DataGridViewCellStyle8
        Me.dhRecbto.HeaderText = "Data Recebimento"
        Me.dhRecbto.Name = "dhRecbto"
        Me.dhRecbto.Width = 145
        '
        'cSitConf
        '
        Me.cSitConf.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cSitConf.DataPropertyName = "cSitConf"
        Me.cSitConf.HeaderText = "Sit. Manifestação"
        Me.cSitConf.Name = "cSitConf"
        Me.cSitConf.Width = 115
        '
        'IM_DOWNLOAD
        '
        Me.IM_DOWNLOAD.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.IM_DOWNLOAD.DataPropertyName = "IM_DOWNLOAD"
        Me.IM_DOWNLOAD.Description = "Download XML NF-e"
        Me.IM_DOWNLOAD.HeaderText = ""
        Me.IM_DOWNLOAD.Name = "IM_DOWNLOAD"
        Me.IM_DOWNLOAD.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IM_DOWNLOAD.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IM_DOWNLOAD.ToolTipText = "Download XML NF-e"
        Me.IM_DOWNLOAD.Width = 30
        '
        'IM_MANIFESTO
        '
        Me.IM_MANIFESTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.IM_MANIFESTO.DataPropertyName = "IM_MANIFESTO"
        Me.IM_MANIFESTO.Description = "Manifestar NF-e"
        Me.IM_MANIFESTO.HeaderText = ""
        Me.IM_MANIFESTO.Name = "IM_MANIFESTO"
        Me.IM_MANIFESTO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IM_MANIFESTO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IM_MANIFESTO.ToolTipText = "Manifestar NF-e"
        Me.IM_MANIFESTO.Width = 30
        '
        'IM_IMPORTAR
        '
        Me.IM_IMPORTAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.IM_IMPORTAR.DataPropertyName = "IM_IMPORTAR"
        Me.IM_IMPORTAR.Description = "Importar NF-e"
        Me.IM_IMPORTAR.HeaderText = ""
        Me.IM_IMPORTAR.Name = "IM_IMPORTAR"
        Me.IM_IMPORTAR.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IM_IMPORTAR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IM_IMPORTAR.ToolTipText = "Importar NF-e"
        Me.IM_IMPORTAR.Width = 30
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewImageColumn1.DataPropertyName = "IM_DOWNLOAD"
        Me.DataGridViewImageColumn1.Description = "Download XML NF-e"
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn1.ToolTipText = "Download XML NF-e"
        Me.DataGridViewImageColumn1.Width = 30
        '
        'DataGridViewImageColumn2
        '
        Me.DataGridViewImageColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewImageColumn2.DataPropertyName = "IM_MANIFESTO"
        Me.DataGridViewImageColumn2.Description = "Manifestar NF-e"
        Me.DataGridViewImageColumn2.HeaderText = ""
        Me.DataGridViewImageColumn2.Name = "DataGridViewImageColumn2"
        Me.DataGridViewImageColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn2.ToolTipText = "Manifestar NF-e"
        Me.DataGridViewImageColumn2.Width = 30
        '
        'DataGridViewImageColumn3
        '
        Me.DataGridViewImageColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewImageColumn3.DataPropertyName = "IM_IMPORTAR"
        Me.DataGridViewImageColumn3.Description = "Importar NF-e"
        Me.DataGridViewImageColumn3.HeaderText = ""
        Me.DataGridViewImageColumn3.Name = "DataGridViewImageColumn3"
        Me.DataGridViewImageColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn3.ToolTipText = "Importar NF-e"
        Me.DataGridViewImageColumn3.Width = 30
        '
        'frm_NFe_Consulta_Documentos_Destinados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1458, 691)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.pnl_Totais)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_NFe_Consulta_Documentos_Destinados"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Consulta da Relação de Documentos Destinados"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.gb_Filtro_Dados.ResumeLayout(False)
        Me.gb_Filtro_Dados.PerformLayout()
        Me.pnl_Totais.ResumeLayout(False)
        Me.pnl_Totais.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_Tipo_NFE As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmb_Emissor_NFE As System.Windows.Forms.ComboBox
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_NrUltimo_NSU As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnl_Totais As System.Windows.Forms.Panel
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlTotal_Entrada As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlTotal_Saida As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlTotal As System.Windows.Forms.Label
    Friend WithEvents btn_NSU As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Atualizar_NSU As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Emitente As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_Filtrar_Dados As System.Windows.Forms.Button
    Friend WithEvents gb_Filtro_Dados As System.Windows.Forms.GroupBox
    Friend WithEvents txt_DtEmissao_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_VlFinal As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrDocumento_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtEmissao_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_NrDocumento_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents nNF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chNFe As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents dEmi As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CNPJ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents xNome As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents vNF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tpNF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cSitNFe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dhRecbto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cSitConf As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IM_DOWNLOAD As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents IM_MANIFESTO As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents IM_IMPORTAR As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn2 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn3 As System.Windows.Forms.DataGridViewImageColumn
End Class
