Partial Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Boletos_Arquivo_Remessa))
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton
        Me.btn_Gerar_Arquivo = New System.Windows.Forms.ToolStripButton
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton
        Me.btn_AbrirCadastroDaEntidadeSelecionada = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_Analise_Credito = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_HistoricoResumido_Cliente = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_Historico_Cliente = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Contas_AReceber = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.cmb_Bancos = New System.Windows.Forms.ToolStripComboBox
        Me.gb_Filtro = New System.Windows.Forms.GroupBox
        Me.txt_DtRemessa_Inicial = New System.Windows.Forms.TextBox
        Me.txt_DtRemessa_Final = New System.Windows.Forms.TextBox
        Me.lab_DtRemessa_A = New System.Windows.Forms.Label
        Me.labEL_DtRemessa_De = New System.Windows.Forms.Label
        Me.lab_NrArquivo_Remessa_Texto = New System.Windows.Forms.Label
        Me.txt_NrArquivo_Remessa = New System.Windows.Forms.TextBox
        Me.lab_NrArquivo_Remessa = New System.Windows.Forms.Label
        Me.chb_Exibir_Titulos_Gerados = New System.Windows.Forms.CheckBox
        Me.txt_DtInicial_Emissao = New System.Windows.Forms.TextBox
        Me.txt_DtFinal_Emissao = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lbl_Carteira = New System.Windows.Forms.Label
        Me.btn_Carteira = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.txt_Carteira = New System.Windows.Forms.TextBox
        Me.lbl_Convenio = New System.Windows.Forms.Label
        Me.btn_Convenio = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.txt_Convenio = New System.Windows.Forms.TextBox
        Me.txt_NrDocumento_Inicial = New System.Windows.Forms.TextBox
        Me.txt_NrDocumento_Final = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbl_Entidade = New System.Windows.Forms.Label
        Me.btn_Entidade = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.txt_Entidade = New System.Windows.Forms.TextBox
        Me.lbl_Filial = New System.Windows.Forms.Label
        Me.btn_Filial = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_Filial = New System.Windows.Forms.TextBox
        Me.lbl_Empresa = New System.Windows.Forms.Label
        Me.btn_Empresa = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.txt_Empresa = New System.Windows.Forms.TextBox
        Me.txt_VlInicial = New System.Windows.Forms.TextBox
        Me.txt_VlFinal = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_DtInicial = New System.Windows.Forms.TextBox
        Me.txt_DtFinal = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.gb_Titulos = New System.Windows.Forms.GroupBox
        Me.lbl_NrDocumentos = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lbl_VlGerar = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lbl_VlPesquisado = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.pnl_Titulos = New System.Windows.Forms.Panel
        Me.tab_Titulos = New System.Windows.Forms.TabControl
        Me.tab_Contas_AReceber = New System.Windows.Forms.TabPage
        Me.dgv_Titulos = New System.Windows.Forms.DataGridView
        Me.X_BAIXAR = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NR_NOSSO_NUMERO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DS_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DT_GERACAO_REMESSA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NR_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CD_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NR_DIAS_AVENCER = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VL_ADIANTAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DS_OCORRENCIA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.X_GERAR_OCORRENCIA_BAIXA = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.gb_Filtro.SuspendLayout()
        Me.gb_Titulos.SuspendLayout()
        Me.pnl_Titulos.SuspendLayout()
        Me.tab_Titulos.SuspendLayout()
        Me.tab_Contas_AReceber.SuspendLayout()
        CType(Me.dgv_Titulos, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'nav_Bar
        '
        Me.nav_Bar.AddNewItem = Nothing
        Me.nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar.CountItem = Me.ToolStripLabel1
        Me.nav_Bar.DeleteItem = Nothing
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.btn_Imprimir, Me.btn_Gerar_Arquivo, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.ToolStripSeparator4, Me.btn_Todos, Me.btn_Nenhum, Me.btn_Detalhamento, Me.ToolStripSeparator5, Me.cmb_Bancos})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1020, 25)
        Me.nav_Bar.TabIndex = 0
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
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Gerar_Arquivo
        '
        Me.btn_Gerar_Arquivo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Arquivo.Image = CType(resources.GetObject("btn_Gerar_Arquivo.Image"), System.Drawing.Image)
        Me.btn_Gerar_Arquivo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Arquivo.Name = "btn_Gerar_Arquivo"
        Me.btn_Gerar_Arquivo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Arquivo.ToolTipText = "Gerar Arquivo Remessa dos Titulos Selecionados"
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
        Me.ToolStripTextBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos os Titulos"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos os Títulos"
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_AbrirCadastroDaEntidadeSelecionada, Me.btn_Analise_Credito, Me.btn_HistoricoResumido_Cliente, Me.btn_Historico_Cliente, Me.ToolStripMenuItem1, Me.btn_Contas_AReceber})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_AbrirCadastroDaEntidadeSelecionada
        '
        Me.btn_AbrirCadastroDaEntidadeSelecionada.Name = "btn_AbrirCadastroDaEntidadeSelecionada"
        Me.btn_AbrirCadastroDaEntidadeSelecionada.Size = New System.Drawing.Size(338, 22)
        Me.btn_AbrirCadastroDaEntidadeSelecionada.Text = "Abrir Cadastro da Entidade Selecionada"
        '
        'btn_Analise_Credito
        '
        Me.btn_Analise_Credito.Name = "btn_Analise_Credito"
        Me.btn_Analise_Credito.Size = New System.Drawing.Size(338, 22)
        Me.btn_Analise_Credito.Text = "Abrir Análise de Crédito da Entidade Selecionada"
        '
        'btn_HistoricoResumido_Cliente
        '
        Me.btn_HistoricoResumido_Cliente.Name = "btn_HistoricoResumido_Cliente"
        Me.btn_HistoricoResumido_Cliente.Size = New System.Drawing.Size(338, 22)
        Me.btn_HistoricoResumido_Cliente.Text = "Abrir Histórico Resumido da Entidade Selecionada"
        '
        'btn_Historico_Cliente
        '
        Me.btn_Historico_Cliente.Name = "btn_Historico_Cliente"
        Me.btn_Historico_Cliente.Size = New System.Drawing.Size(338, 22)
        Me.btn_Historico_Cliente.Text = "Abrir Histórico do Cliente"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(335, 6)
        '
        'btn_Contas_AReceber
        '
        Me.btn_Contas_AReceber.Name = "btn_Contas_AReceber"
        Me.btn_Contas_AReceber.Size = New System.Drawing.Size(338, 22)
        Me.btn_Contas_AReceber.Text = "Abrir Relatório de Contas a Receber"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'cmb_Bancos
        '
        Me.cmb_Bancos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Bancos.Enabled = False
        Me.cmb_Bancos.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.cmb_Bancos.Name = "cmb_Bancos"
        Me.cmb_Bancos.Size = New System.Drawing.Size(175, 25)
        '
        'gb_Filtro
        '
        Me.gb_Filtro.Controls.Add(Me.txt_DtRemessa_Inicial)
        Me.gb_Filtro.Controls.Add(Me.txt_DtRemessa_Final)
        Me.gb_Filtro.Controls.Add(Me.lab_DtRemessa_A)
        Me.gb_Filtro.Controls.Add(Me.labEL_DtRemessa_De)
        Me.gb_Filtro.Controls.Add(Me.lab_NrArquivo_Remessa_Texto)
        Me.gb_Filtro.Controls.Add(Me.txt_NrArquivo_Remessa)
        Me.gb_Filtro.Controls.Add(Me.lab_NrArquivo_Remessa)
        Me.gb_Filtro.Controls.Add(Me.chb_Exibir_Titulos_Gerados)
        Me.gb_Filtro.Controls.Add(Me.txt_DtInicial_Emissao)
        Me.gb_Filtro.Controls.Add(Me.txt_DtFinal_Emissao)
        Me.gb_Filtro.Controls.Add(Me.Label10)
        Me.gb_Filtro.Controls.Add(Me.Label11)
        Me.gb_Filtro.Controls.Add(Me.lbl_Carteira)
        Me.gb_Filtro.Controls.Add(Me.btn_Carteira)
        Me.gb_Filtro.Controls.Add(Me.Label17)
        Me.gb_Filtro.Controls.Add(Me.txt_Carteira)
        Me.gb_Filtro.Controls.Add(Me.lbl_Convenio)
        Me.gb_Filtro.Controls.Add(Me.btn_Convenio)
        Me.gb_Filtro.Controls.Add(Me.Label7)
        Me.gb_Filtro.Controls.Add(Me.txt_Convenio)
        Me.gb_Filtro.Controls.Add(Me.txt_NrDocumento_Inicial)
        Me.gb_Filtro.Controls.Add(Me.txt_NrDocumento_Final)
        Me.gb_Filtro.Controls.Add(Me.Label3)
        Me.gb_Filtro.Controls.Add(Me.Label5)
        Me.gb_Filtro.Controls.Add(Me.lbl_Entidade)
        Me.gb_Filtro.Controls.Add(Me.btn_Entidade)
        Me.gb_Filtro.Controls.Add(Me.Label8)
        Me.gb_Filtro.Controls.Add(Me.txt_Entidade)
        Me.gb_Filtro.Controls.Add(Me.lbl_Filial)
        Me.gb_Filtro.Controls.Add(Me.btn_Filial)
        Me.gb_Filtro.Controls.Add(Me.Label4)
        Me.gb_Filtro.Controls.Add(Me.txt_Filial)
        Me.gb_Filtro.Controls.Add(Me.lbl_Empresa)
        Me.gb_Filtro.Controls.Add(Me.btn_Empresa)
        Me.gb_Filtro.Controls.Add(Me.Label6)
        Me.gb_Filtro.Controls.Add(Me.txt_Empresa)
        Me.gb_Filtro.Controls.Add(Me.txt_VlInicial)
        Me.gb_Filtro.Controls.Add(Me.txt_VlFinal)
        Me.gb_Filtro.Controls.Add(Me.Label1)
        Me.gb_Filtro.Controls.Add(Me.Label2)
        Me.gb_Filtro.Controls.Add(Me.txt_DtInicial)
        Me.gb_Filtro.Controls.Add(Me.txt_DtFinal)
        Me.gb_Filtro.Controls.Add(Me.Label15)
        Me.gb_Filtro.Controls.Add(Me.Label14)
        Me.gb_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Filtro.Location = New System.Drawing.Point(0, 25)
        Me.gb_Filtro.Name = "gb_Filtro"
        Me.gb_Filtro.Size = New System.Drawing.Size(1020, 308)
        Me.gb_Filtro.TabIndex = 1
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Filtros "
        '
        'txt_DtRemessa_Inicial
        '
        Me.txt_DtRemessa_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtRemessa_Inicial.Location = New System.Drawing.Point(139, 68)
        Me.txt_DtRemessa_Inicial.Name = "txt_DtRemessa_Inicial"
        Me.txt_DtRemessa_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtRemessa_Inicial.TabIndex = 214
        Me.txt_DtRemessa_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtRemessa_Final
        '
        Me.txt_DtRemessa_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtRemessa_Final.Location = New System.Drawing.Point(250, 68)
        Me.txt_DtRemessa_Final.Name = "txt_DtRemessa_Final"
        Me.txt_DtRemessa_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtRemessa_Final.TabIndex = 215
        Me.txt_DtRemessa_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtRemessa_A
        '
        Me.lab_DtRemessa_A.AutoSize = True
        Me.lab_DtRemessa_A.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtRemessa_A.Location = New System.Drawing.Point(231, 72)
        Me.lab_DtRemessa_A.Name = "lab_DtRemessa_A"
        Me.lab_DtRemessa_A.Size = New System.Drawing.Size(13, 13)
        Me.lab_DtRemessa_A.TabIndex = 217
        Me.lab_DtRemessa_A.Text = "à"
        '
        'labEL_DtRemessa_De
        '
        Me.labEL_DtRemessa_De.AutoSize = True
        Me.labEL_DtRemessa_De.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labEL_DtRemessa_De.Location = New System.Drawing.Point(27, 72)
        Me.labEL_DtRemessa_De.Name = "labEL_DtRemessa_De"
        Me.labEL_DtRemessa_De.Size = New System.Drawing.Size(91, 13)
        Me.labEL_DtRemessa_De.TabIndex = 216
        Me.labEL_DtRemessa_De.Text = "Data Remessa de"
        '
        'lab_NrArquivo_Remessa_Texto
        '
        Me.lab_NrArquivo_Remessa_Texto.AutoSize = True
        Me.lab_NrArquivo_Remessa_Texto.Enabled = False
        Me.lab_NrArquivo_Remessa_Texto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrArquivo_Remessa_Texto.Location = New System.Drawing.Point(227, 264)
        Me.lab_NrArquivo_Remessa_Texto.Name = "lab_NrArquivo_Remessa_Texto"
        Me.lab_NrArquivo_Remessa_Texto.Size = New System.Drawing.Size(589, 13)
        Me.lab_NrArquivo_Remessa_Texto.TabIndex = 113
        Me.lab_NrArquivo_Remessa_Texto.Text = "[ Informar Número da Remessa  Caso Enviar mais de uma Remessa na Data (SICREDI/PA" & _
            "RANÁ BANCO)]"
        '
        'txt_NrArquivo_Remessa
        '
        Me.txt_NrArquivo_Remessa.Enabled = False
        Me.txt_NrArquivo_Remessa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrArquivo_Remessa.Location = New System.Drawing.Point(139, 260)
        Me.txt_NrArquivo_Remessa.Name = "txt_NrArquivo_Remessa"
        Me.txt_NrArquivo_Remessa.Size = New System.Drawing.Size(85, 21)
        Me.txt_NrArquivo_Remessa.TabIndex = 18
        Me.txt_NrArquivo_Remessa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_NrArquivo_Remessa
        '
        Me.lab_NrArquivo_Remessa.AutoSize = True
        Me.lab_NrArquivo_Remessa.Enabled = False
        Me.lab_NrArquivo_Remessa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrArquivo_Remessa.Location = New System.Drawing.Point(11, 264)
        Me.lab_NrArquivo_Remessa.Name = "lab_NrArquivo_Remessa"
        Me.lab_NrArquivo_Remessa.Size = New System.Drawing.Size(108, 13)
        Me.lab_NrArquivo_Remessa.TabIndex = 112
        Me.lab_NrArquivo_Remessa.Text = "Nr. Arquivo Remessa"
        '
        'chb_Exibir_Titulos_Gerados
        '
        Me.chb_Exibir_Titulos_Gerados.AutoSize = True
        Me.chb_Exibir_Titulos_Gerados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chb_Exibir_Titulos_Gerados.Location = New System.Drawing.Point(139, 287)
        Me.chb_Exibir_Titulos_Gerados.Name = "chb_Exibir_Titulos_Gerados"
        Me.chb_Exibir_Titulos_Gerados.Size = New System.Drawing.Size(202, 17)
        Me.chb_Exibir_Titulos_Gerados.TabIndex = 19
        Me.chb_Exibir_Titulos_Gerados.Text = "Exibir Somente Títulos Gerados"
        Me.chb_Exibir_Titulos_Gerados.UseVisualStyleBackColor = True
        '
        'txt_DtInicial_Emissao
        '
        Me.txt_DtInicial_Emissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial_Emissao.Location = New System.Drawing.Point(139, 44)
        Me.txt_DtInicial_Emissao.Name = "txt_DtInicial_Emissao"
        Me.txt_DtInicial_Emissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial_Emissao.TabIndex = 2
        Me.txt_DtInicial_Emissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal_Emissao
        '
        Me.txt_DtFinal_Emissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal_Emissao.Location = New System.Drawing.Point(250, 44)
        Me.txt_DtFinal_Emissao.Name = "txt_DtFinal_Emissao"
        Me.txt_DtFinal_Emissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal_Emissao.TabIndex = 3
        Me.txt_DtFinal_Emissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(231, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 13)
        Me.Label10.TabIndex = 109
        Me.Label10.Text = "à"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(57, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 108
        Me.Label11.Text = "Emitidos de"
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(227, 240)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 105
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(199, 235)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 17
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(73, 240)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 104
        Me.Label17.Text = "Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(139, 236)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 16
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Convenio
        '
        Me.lbl_Convenio.AutoSize = True
        Me.lbl_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio.Location = New System.Drawing.Point(227, 216)
        Me.lbl_Convenio.Name = "lbl_Convenio"
        Me.lbl_Convenio.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Convenio.TabIndex = 101
        Me.lbl_Convenio.Text = "CONVENIO"
        '
        'btn_Convenio
        '
        Me.btn_Convenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio.Location = New System.Drawing.Point(199, 211)
        Me.btn_Convenio.Name = "btn_Convenio"
        Me.btn_Convenio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio.TabIndex = 15
        Me.btn_Convenio.TabStop = False
        Me.btn_Convenio.Text = "..."
        Me.btn_Convenio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(60, 216)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 13)
        Me.Label7.TabIndex = 100
        Me.Label7.Text = "Convênio"
        '
        'txt_Convenio
        '
        Me.txt_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio.Location = New System.Drawing.Point(139, 212)
        Me.txt_Convenio.Name = "txt_Convenio"
        Me.txt_Convenio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Convenio.TabIndex = 14
        Me.txt_Convenio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Inicial
        '
        Me.txt_NrDocumento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Inicial.Location = New System.Drawing.Point(139, 116)
        Me.txt_NrDocumento_Inicial.Name = "txt_NrDocumento_Inicial"
        Me.txt_NrDocumento_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Inicial.TabIndex = 6
        Me.txt_NrDocumento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Final
        '
        Me.txt_NrDocumento_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Final.Location = New System.Drawing.Point(250, 116)
        Me.txt_NrDocumento_Final.Name = "txt_NrDocumento_Final"
        Me.txt_NrDocumento_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Final.TabIndex = 7
        Me.txt_NrDocumento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(231, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "à"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(17, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 92
        Me.Label5.Text = "Número Documento"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(227, 192)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 89
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(199, 187)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 13
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(69, 192)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(139, 188)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 12
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(227, 168)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 87
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(199, 163)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 11
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(91, 168)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(139, 164)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 10
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(227, 144)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 85
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(199, 139)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 9
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(70, 144)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 84
        Me.Label6.Text = "Empresa"
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(139, 140)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 8
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_VlInicial
        '
        Me.txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlInicial.Location = New System.Drawing.Point(139, 92)
        Me.txt_VlInicial.Name = "txt_VlInicial"
        Me.txt_VlInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlInicial.TabIndex = 4
        Me.txt_VlInicial.Text = "0,00"
        Me.txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlFinal
        '
        Me.txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFinal.Location = New System.Drawing.Point(250, 92)
        Me.txt_VlFinal.Name = "txt_VlFinal"
        Me.txt_VlFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFinal.TabIndex = 5
        Me.txt_VlFinal.Text = "0,00"
        Me.txt_VlFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(231, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "à"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(72, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Valor de"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(139, 20)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 0
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(250, 20)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 1
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(231, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 54
        Me.Label15.Text = "à"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(41, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 13)
        Me.Label14.TabIndex = 53
        Me.Label14.Text = "Vencimento de"
        '
        'gb_Titulos
        '
        Me.gb_Titulos.Controls.Add(Me.lbl_NrDocumentos)
        Me.gb_Titulos.Controls.Add(Me.Label16)
        Me.gb_Titulos.Controls.Add(Me.lbl_VlGerar)
        Me.gb_Titulos.Controls.Add(Me.Label12)
        Me.gb_Titulos.Controls.Add(Me.lbl_VlPesquisado)
        Me.gb_Titulos.Controls.Add(Me.Label9)
        Me.gb_Titulos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gb_Titulos.Location = New System.Drawing.Point(3, 271)
        Me.gb_Titulos.Name = "gb_Titulos"
        Me.gb_Titulos.Size = New System.Drawing.Size(1006, 77)
        Me.gb_Titulos.TabIndex = 1
        Me.gb_Titulos.TabStop = False
        Me.gb_Titulos.Text = " Dados para Gerar "
        '
        'lbl_NrDocumentos
        '
        Me.lbl_NrDocumentos.Location = New System.Drawing.Point(166, 57)
        Me.lbl_NrDocumentos.Name = "lbl_NrDocumentos"
        Me.lbl_NrDocumentos.Size = New System.Drawing.Size(84, 13)
        Me.lbl_NrDocumentos.TabIndex = 5
        Me.lbl_NrDocumentos.Text = "0"
        Me.lbl_NrDocumentos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(14, 57)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(142, 13)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Número de Documentos"
        '
        'lbl_VlGerar
        '
        Me.lbl_VlGerar.Location = New System.Drawing.Point(166, 37)
        Me.lbl_VlGerar.Name = "lbl_VlGerar"
        Me.lbl_VlGerar.Size = New System.Drawing.Size(84, 13)
        Me.lbl_VlGerar.TabIndex = 3
        Me.lbl_VlGerar.Text = "0,00"
        Me.lbl_VlGerar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(75, 37)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Valor à Gerar"
        '
        'lbl_VlPesquisado
        '
        Me.lbl_VlPesquisado.Location = New System.Drawing.Point(166, 18)
        Me.lbl_VlPesquisado.Name = "lbl_VlPesquisado"
        Me.lbl_VlPesquisado.Size = New System.Drawing.Size(84, 13)
        Me.lbl_VlPesquisado.TabIndex = 1
        Me.lbl_VlPesquisado.Text = "0,00"
        Me.lbl_VlPesquisado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(53, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Valor Pesquisado"
        '
        'pnl_Titulos
        '
        Me.pnl_Titulos.Controls.Add(Me.tab_Titulos)
        Me.pnl_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Titulos.Location = New System.Drawing.Point(0, 333)
        Me.pnl_Titulos.Name = "pnl_Titulos"
        Me.pnl_Titulos.Size = New System.Drawing.Size(1020, 377)
        Me.pnl_Titulos.TabIndex = 103
        '
        'tab_Titulos
        '
        Me.tab_Titulos.Controls.Add(Me.tab_Contas_AReceber)
        Me.tab_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Titulos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Titulos.Location = New System.Drawing.Point(0, 0)
        Me.tab_Titulos.Name = "tab_Titulos"
        Me.tab_Titulos.SelectedIndex = 0
        Me.tab_Titulos.Size = New System.Drawing.Size(1020, 377)
        Me.tab_Titulos.TabIndex = 0
        '
        'tab_Contas_AReceber
        '
        Me.tab_Contas_AReceber.Controls.Add(Me.dgv_Titulos)
        Me.tab_Contas_AReceber.Controls.Add(Me.gb_Titulos)
        Me.tab_Contas_AReceber.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contas_AReceber.Name = "tab_Contas_AReceber"
        Me.tab_Contas_AReceber.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Contas_AReceber.Size = New System.Drawing.Size(1012, 351)
        Me.tab_Contas_AReceber.TabIndex = 0
        Me.tab_Contas_AReceber.Text = "Relação de Títulos"
        Me.tab_Contas_AReceber.UseVisualStyleBackColor = True
        '
        'dgv_Titulos
        '
        Me.dgv_Titulos.AllowUserToAddRows = False
        Me.dgv_Titulos.AllowUserToDeleteRows = False
        Me.dgv_Titulos.AllowUserToOrderColumns = True
        Me.dgv_Titulos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Titulos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Titulos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_BAIXAR, Me.CD_LANCAMENTO, Me.NR_NOSSO_NUMERO, Me.CD_FILIAL, Me.CD_CARTEIRA, Me.DS_ORIGEM, Me.DT_EMISSAO, Me.DT_VENCIMENTO, Me.DT_GERACAO_REMESSA, Me.VL_PARCELA, Me.NR_PARCELA, Me.NR_PARCELAS, Me.NR_DOCUMENTO, Me.CD_ENTIDADE, Me.DS_ENTIDADE, Me.NR_DIAS_AVENCER, Me.VL_SALDO, Me.VL_ADIANTAMENTO, Me.DS_OCORRENCIA, Me.X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO, Me.X_GERAR_OCORRENCIA_BAIXA})
        Me.dgv_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Titulos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Titulos.Name = "dgv_Titulos"
        Me.dgv_Titulos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Titulos.Size = New System.Drawing.Size(1006, 268)
        Me.dgv_Titulos.TabIndex = 0
        '
        'X_BAIXAR
        '
        Me.X_BAIXAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_BAIXAR.DataPropertyName = "X_BAIXAR"
        Me.X_BAIXAR.HeaderText = "Gerar"
        Me.X_BAIXAR.Name = "X_BAIXAR"
        Me.X_BAIXAR.Width = 50
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.HeaderText = "Cód."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Width = 80
        '
        'NR_NOSSO_NUMERO
        '
        Me.NR_NOSSO_NUMERO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NOSSO_NUMERO.DataPropertyName = "NR_NOSSO_NUMERO"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_NOSSO_NUMERO.DefaultCellStyle = DataGridViewCellStyle22
        Me.NR_NOSSO_NUMERO.HeaderText = "Nosso Número"
        Me.NR_NOSSO_NUMERO.Name = "NR_NOSSO_NUMERO"
        Me.NR_NOSSO_NUMERO.ReadOnly = True
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle33
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 50
        '
        'CD_CARTEIRA
        '
        Me.CD_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CARTEIRA.DataPropertyName = "CD_CARTEIRA"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CARTEIRA.DefaultCellStyle = DataGridViewCellStyle44
        Me.CD_CARTEIRA.HeaderText = "Carteira"
        Me.CD_CARTEIRA.Name = "CD_CARTEIRA"
        Me.CD_CARTEIRA.ReadOnly = True
        Me.CD_CARTEIRA.Width = 70
        '
        'DS_ORIGEM
        '
        Me.DS_ORIGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ORIGEM.DataPropertyName = "DS_ORIGEM"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ORIGEM.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_ORIGEM.HeaderText = "Origem"
        Me.DS_ORIGEM.Name = "DS_ORIGEM"
        Me.DS_ORIGEM.ReadOnly = True
        Me.DS_ORIGEM.Width = 50
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle6
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 85
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle7
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.ReadOnly = True
        '
        'DT_GERACAO_REMESSA
        '
        Me.DT_GERACAO_REMESSA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_GERACAO_REMESSA.DataPropertyName = "DT_GERACAO_REMESSA"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_GERACAO_REMESSA.DefaultCellStyle = DataGridViewCellStyle8
        Me.DT_GERACAO_REMESSA.HeaderText = "Dt. Geração Remessa"
        Me.DT_GERACAO_REMESSA.Name = "DT_GERACAO_REMESSA"
        Me.DT_GERACAO_REMESSA.ReadOnly = True
        Me.DT_GERACAO_REMESSA.Width = 140
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_PARCELA.HeaderText = "Vl. Parcela"
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.ReadOnly = True
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle10
        Me.NR_PARCELA.HeaderText = "PR"
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.ReadOnly = True
        Me.NR_PARCELA.Width = 30
        '
        'NR_PARCELAS
        '
        Me.NR_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELAS.DataPropertyName = "NR_PARCELAS"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELAS.DefaultCellStyle = DataGridViewCellStyle11
        Me.NR_PARCELAS.HeaderText = "PRS"
        Me.NR_PARCELAS.Name = "NR_PARCELAS"
        Me.NR_PARCELAS.ReadOnly = True
        Me.NR_PARCELAS.Width = 35
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        Me.NR_DOCUMENTO.Width = 85
        '
        'CD_ENTIDADE
        '
        Me.CD_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTIDADE.DataPropertyName = "CD_ENTIDADE"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle12
        Me.CD_ENTIDADE.HeaderText = "Cód."
        Me.CD_ENTIDADE.Name = "CD_ENTIDADE"
        Me.CD_ENTIDADE.ReadOnly = True
        Me.CD_ENTIDADE.Width = 40
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.HeaderText = "Entidade"
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        Me.DS_ENTIDADE.ReadOnly = True
        '
        'NR_DIAS_AVENCER
        '
        Me.NR_DIAS_AVENCER.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_AVENCER.DataPropertyName = "NR_DIAS_AVENCER"
        Me.NR_DIAS_AVENCER.HeaderText = "Dias à Vencer"
        Me.NR_DIAS_AVENCER.Name = "NR_DIAS_AVENCER"
        Me.NR_DIAS_AVENCER.ReadOnly = True
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle2
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.ReadOnly = True
        '
        'VL_ADIANTAMENTO
        '
        Me.VL_ADIANTAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ADIANTAMENTO.DataPropertyName = "VL_ADIANTAMENTO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = "0"
        Me.VL_ADIANTAMENTO.DefaultCellStyle = DataGridViewCellStyle3
        Me.VL_ADIANTAMENTO.HeaderText = "Vl. Adto."
        Me.VL_ADIANTAMENTO.Name = "VL_ADIANTAMENTO"
        Me.VL_ADIANTAMENTO.ToolTipText = "Valor do Saldo de Adiantamento Financeiro"
        '
        'DS_OCORRENCIA
        '
        Me.DS_OCORRENCIA.DataPropertyName = "DS_OCORRENCIA"
        Me.DS_OCORRENCIA.HeaderText = "Ocorrência"
        Me.DS_OCORRENCIA.Name = "DS_OCORRENCIA"
        Me.DS_OCORRENCIA.Width = 93
        '
        'X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO
        '
        Me.X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO.DataPropertyName = "X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO"
        Me.X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO.HeaderText = "X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO"
        Me.X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO.Name = "X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO"
        Me.X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO.Visible = False
        Me.X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO.Width = 313
        '
        'X_GERAR_OCORRENCIA_BAIXA
        '
        Me.X_GERAR_OCORRENCIA_BAIXA.DataPropertyName = "X_GERAR_OCORRENCIA_BAIXA"
        Me.X_GERAR_OCORRENCIA_BAIXA.HeaderText = "X_GERAR_OCORRENCIA_BAIXA"
        Me.X_GERAR_OCORRENCIA_BAIXA.Name = "X_GERAR_OCORRENCIA_BAIXA"
        Me.X_GERAR_OCORRENCIA_BAIXA.Visible = False
        Me.X_GERAR_OCORRENCIA_BAIXA.Width = 205
        '
        'frm_Financeiro_Boletos_Arquivo_Remessa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1020, 710)
        Me.Controls.Add(Me.pnl_Titulos)
        Me.Controls.Add(Me.gb_Filtro)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Boletos_Arquivo_Remessa"
        Me.Tag = "2"
        Me.Text = "Geração de Arquivo Remessa - Boletos"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.gb_Filtro.ResumeLayout(False)
        Me.gb_Filtro.PerformLayout()
        Me.gb_Titulos.ResumeLayout(False)
        Me.gb_Titulos.PerformLayout()
        Me.pnl_Titulos.ResumeLayout(False)
        Me.tab_Titulos.ResumeLayout(False)
        Me.tab_Contas_AReceber.ResumeLayout(False)
        CType(Me.dgv_Titulos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
