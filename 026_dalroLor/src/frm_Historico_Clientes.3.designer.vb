Partial Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Historico_Clientes))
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        CType(Me.dgv_Ordem_Producao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Contratos.SuspendLayout()
        CType(Me.dgv_Contratos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Adiantamentos.SuspendLayout()
        CType(Me.dgv_Adiantamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Contatos.SuspendLayout()
        CType(Me.dgv_Contatos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage10.SuspendLayout()
        CType(Me.dgv_Pesquisa_Compromissos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Comentarios.SuspendLayout()
        CType(Me.dgv_Comentarios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Serasa_PEFIN.SuspendLayout()
        CType(Me.dgv_Serasa_Pefin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Eventos.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Status_Titulos.SuspendLayout()
        Me.pnl_Valores.SuspendLayout()
        Me.grb_Visualizar.SuspendLayout()
        Me.pnl_Tipo_Documento.SuspendLayout()
        Me.pnlTipoOrcamento.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel23.SuspendLayout()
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
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.separador4})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1444, 25)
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
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'pnl_Titulos
        '
        Me.pnl_Titulos.Controls.Add(Me.tab_Historicos)
        Me.pnl_Titulos.Controls.Add(Me.pnl_Status_Titulos)
        Me.pnl_Titulos.Controls.Add(Me.pnl_Tipo_Documento)
        Me.pnl_Titulos.Controls.Add(Me.pnlTipoOrcamento)
        Me.pnl_Titulos.Controls.Add(Me.Panel12)
        Me.pnl_Titulos.Controls.Add(Me.Panel11)
        Me.pnl_Titulos.Controls.Add(Me.Panel10)
        Me.pnl_Titulos.Controls.Add(Me.Panel9)
        Me.pnl_Titulos.Controls.Add(Me.Panel23)
        Me.pnl_Titulos.Controls.Add(Me.lab_Filtro)
        Me.pnl_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Titulos.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Titulos.Name = "pnl_Titulos"
        Me.pnl_Titulos.Size = New System.Drawing.Size(1444, 697)
        Me.pnl_Titulos.TabIndex = 1
        '
        'tab_Historicos
        '
        Me.tab_Historicos.Controls.Add(Me.tab_Contas_AReceber)
        Me.tab_Historicos.Controls.Add(Me.tab_Contas_APagar)
        Me.tab_Historicos.Controls.Add(Me.tab_Transferencia)
        Me.tab_Historicos.Controls.Add(Me.tab_Faturamento)
        Me.tab_Historicos.Controls.Add(Me.TabPage2)
        Me.tab_Historicos.Controls.Add(Me.TabPage3)
        Me.tab_Historicos.Controls.Add(Me.TabPage4)
        Me.tab_Historicos.Controls.Add(Me.TabPage5)
        Me.tab_Historicos.Controls.Add(Me.TabPage7)
        Me.tab_Historicos.Controls.Add(Me.TabPage8)
        Me.tab_Historicos.Controls.Add(Me.tab_Ordem_Servico)
        Me.tab_Historicos.Controls.Add(Me.tab_PDV)
        Me.tab_Historicos.Controls.Add(Me.tab_Ordem_Producao)
        Me.tab_Historicos.Controls.Add(Me.tab_Contratos)
        Me.tab_Historicos.Controls.Add(Me.tab_Adiantamentos)
        Me.tab_Historicos.Controls.Add(Me.tab_Contatos)
        Me.tab_Historicos.Controls.Add(Me.TabPage10)
        Me.tab_Historicos.Controls.Add(Me.tab_Comentarios)
        Me.tab_Historicos.Controls.Add(Me.tab_Serasa_PEFIN)
        Me.tab_Historicos.Controls.Add(Me.Tab_Eventos)
        Me.tab_Historicos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Historicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Historicos.Location = New System.Drawing.Point(0, 222)
        Me.tab_Historicos.Name = "tab_Historicos"
        Me.tab_Historicos.SelectedIndex = 0
        Me.tab_Historicos.Size = New System.Drawing.Size(1444, 475)
        Me.tab_Historicos.TabIndex = 0
        '
        'tab_Contas_AReceber
        '
        Me.tab_Contas_AReceber.Controls.Add(Me.dgv_Contas_AReceber)
        Me.tab_Contas_AReceber.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contas_AReceber.Name = "tab_Contas_AReceber"
        Me.tab_Contas_AReceber.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Contas_AReceber.Size = New System.Drawing.Size(1436, 449)
        Me.tab_Contas_AReceber.TabIndex = 0
        Me.tab_Contas_AReceber.Text = "Contas a Receber"
        Me.tab_Contas_AReceber.UseVisualStyleBackColor = True
        '
        'dgv_Contas_AReceber
        '
        Me.dgv_Contas_AReceber.AllowUserToAddRows = False
        Me.dgv_Contas_AReceber.AllowUserToDeleteRows = False
        Me.dgv_Contas_AReceber.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Contas_AReceber.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Contas_AReceber.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA, Me.X_CHEQUE, Me.CD_FILIAL, Me.DS_ORIGEM, Me.Dev, Me.CD_LANCAMENTO, Me.DS_CARTEIRA, Me.DS_CARTEIRA_PARCELA, Me.NR_DOCUMENTO, Me.CONTASRECEBER_NR_NUMERO_NFSE, Me.DT_EMISSAO, Me.DT_VENCIMENTO, Me.VL_PARCELA, Me.NR_PARCELA, Me.NR_ATRASO, Me.DT_PAGAMENTO, Me.VL_RECEBIDO, Me.DS_CONTA_CORRENTE, Me.VL_SALDO, Me.VL_JURO, Me.VL_DESCONTO, Me.VL_JUROS_MENSAL, Me.VL_MULTA_MENSAL, Me.VL_SALDO_JUROS, Me.DS_GEROU_REMESSA, Me.DS_CONVENIO, Me.NR_NOSSO_NUMERO, Me.DS_USUARIO_GEROU_REMESSA, Me.DS_USUARIO_GEROU_BOLETO, Me.DS_OBS, Me.DS_OBS_BAIXA})
        Me.dgv_Contas_AReceber.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Contas_AReceber.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Contas_AReceber.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Contas_AReceber.Name = "dgv_Contas_AReceber"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Contas_AReceber.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Contas_AReceber.RowTemplate.Height = 16
        Me.dgv_Contas_AReceber.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Contas_AReceber.Size = New System.Drawing.Size(1430, 443)
        Me.dgv_Contas_AReceber.TabIndex = 107
        '
        'tab_Contas_APagar
        '
        Me.tab_Contas_APagar.Controls.Add(Me.dgv_Contas_APagar)
        Me.tab_Contas_APagar.Controls.Add(Me.Panel1)
        Me.tab_Contas_APagar.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contas_APagar.Name = "tab_Contas_APagar"
        Me.tab_Contas_APagar.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Contas_APagar.Size = New System.Drawing.Size(1436, 449)
        Me.tab_Contas_APagar.TabIndex = 1
        Me.tab_Contas_APagar.Text = "Contas a Pagar"
        Me.tab_Contas_APagar.UseVisualStyleBackColor = True
        '
        'dgv_Contas_APagar
        '
        Me.dgv_Contas_APagar.AllowUserToAddRows = False
        Me.dgv_Contas_APagar.AllowUserToDeleteRows = False
        Me.dgv_Contas_APagar.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Contas_APagar.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Contas_APagar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_CP, Me.CD_FILIAL_CP, Me.DS_ORIGEM_CP, Me.CD_LANCAMENTO_CP, Me.DS_CARTEIRA_CP, Me.NR_DOCUMENTO_CP, Me.DT_EMISSAO_CP, Me.DT_VENCIMENTO_CP, Me.VL_PARCELA_CP, Me.NR_PARCELA_CP, Me.NR_ATRASO_CP, Me.DT_PAGAMENTO_CP, Me.VL_PAGAMENTO_CP, Me.DS_CONTA_CORRENTE_CP, Me.VL_SALDO_CP, Me.VL_JURO_CP, Me.VL_DESCONTO_CP, Me.DS_OBS_BAIXA_CP})
        Me.dgv_Contas_APagar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Contas_APagar.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Contas_APagar.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Contas_APagar.Name = "dgv_Contas_APagar"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Contas_APagar.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Contas_APagar.RowTemplate.Height = 16
        Me.dgv_Contas_APagar.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Contas_APagar.Size = New System.Drawing.Size(1430, 433)
        Me.dgv_Contas_APagar.TabIndex = 108
        '
        'CD_EMPRESA_CP
        '
        Me.CD_EMPRESA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_CP.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA_CP.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_EMPRESA_CP.FillWeight = 10.15228!
        Me.CD_EMPRESA_CP.HeaderText = "Emp."
        Me.CD_EMPRESA_CP.Name = "CD_EMPRESA_CP"
        Me.CD_EMPRESA_CP.Width = 40
        '
        'CD_FILIAL_CP
        '
        Me.CD_FILIAL_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_CP.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_CP.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_FILIAL_CP.HeaderText = "Filial"
        Me.CD_FILIAL_CP.Name = "CD_FILIAL_CP"
        Me.CD_FILIAL_CP.Width = 40
        '
        'DS_ORIGEM_CP
        '
        Me.DS_ORIGEM_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ORIGEM_CP.DataPropertyName = "DS_ORIGEM"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ORIGEM_CP.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_ORIGEM_CP.HeaderText = "OR"
        Me.DS_ORIGEM_CP.Name = "DS_ORIGEM_CP"
        Me.DS_ORIGEM_CP.Width = 35
        '
        'CD_LANCAMENTO_CP
        '
        Me.CD_LANCAMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO_CP.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO_CP.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_LANCAMENTO_CP.HeaderText = "Lanc."
        Me.CD_LANCAMENTO_CP.Name = "CD_LANCAMENTO_CP"
        Me.CD_LANCAMENTO_CP.Width = 66
        '
        'DS_CARTEIRA_CP
        '
        Me.DS_CARTEIRA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA_CP.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA_CP.HeaderText = "Carteira"
        Me.DS_CARTEIRA_CP.Name = "DS_CARTEIRA_CP"
        '
        'NR_DOCUMENTO_CP
        '
        Me.NR_DOCUMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO_CP.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_DOCUMENTO_CP.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_DOCUMENTO_CP.HeaderText = "Documento"
        Me.NR_DOCUMENTO_CP.Name = "NR_DOCUMENTO_CP"
        Me.NR_DOCUMENTO_CP.Width = 75
        '
        'DT_EMISSAO_CP
        '
        Me.DT_EMISSAO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_CP.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.Format = "d"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.DT_EMISSAO_CP.DefaultCellStyle = DataGridViewCellStyle8
        Me.DT_EMISSAO_CP.HeaderText = "Dt. Emissão"
        Me.DT_EMISSAO_CP.Name = "DT_EMISSAO_CP"
        Me.DT_EMISSAO_CP.Width = 85
        '
        'DT_VENCIMENTO_CP
        '
        Me.DT_VENCIMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO_CP.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO_CP.DefaultCellStyle = DataGridViewCellStyle9
        Me.DT_VENCIMENTO_CP.HeaderText = "Dt. Vencto."
        Me.DT_VENCIMENTO_CP.Name = "DT_VENCIMENTO_CP"
        Me.DT_VENCIMENTO_CP.Width = 80
        '
        'VL_PARCELA_CP
        '
        Me.VL_PARCELA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA_CP.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.VL_PARCELA_CP.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_PARCELA_CP.HeaderText = "Vl. Parcela"
        Me.VL_PARCELA_CP.Name = "VL_PARCELA_CP"
        Me.VL_PARCELA_CP.Width = 73
        '
        'NR_PARCELA_CP
        '
        Me.NR_PARCELA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA_CP.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA_CP.DefaultCellStyle = DataGridViewCellStyle11
        Me.NR_PARCELA_CP.HeaderText = "PR."
        Me.NR_PARCELA_CP.Name = "NR_PARCELA_CP"
        Me.NR_PARCELA_CP.Width = 30
        '
        'NR_ATRASO_CP
        '
        Me.NR_ATRASO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ATRASO_CP.DataPropertyName = "NR_ATRASO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_ATRASO_CP.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_ATRASO_CP.HeaderText = "AT"
        Me.NR_ATRASO_CP.Name = "NR_ATRASO_CP"
        Me.NR_ATRASO_CP.Width = 30
        '
        'DT_PAGAMENTO_CP
        '
        Me.DT_PAGAMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_PAGAMENTO_CP.DataPropertyName = "DT_PAGAMENTO"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_PAGAMENTO_CP.DefaultCellStyle = DataGridViewCellStyle13
        Me.DT_PAGAMENTO_CP.HeaderText = "Dt. Pagto."
        Me.DT_PAGAMENTO_CP.Name = "DT_PAGAMENTO_CP"
        Me.DT_PAGAMENTO_CP.Width = 85
        '
        'VL_PAGAMENTO_CP
        '
        Me.VL_PAGAMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PAGAMENTO_CP.DataPropertyName = "VL_PAGAMENTO"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = "0"
        Me.VL_PAGAMENTO_CP.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_PAGAMENTO_CP.HeaderText = "Vl. Pagto."
        Me.VL_PAGAMENTO_CP.Name = "VL_PAGAMENTO_CP"
        Me.VL_PAGAMENTO_CP.Width = 85
        '
        'DS_CONTA_CORRENTE_CP
        '
        Me.DS_CONTA_CORRENTE_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTA_CORRENTE_CP.DataPropertyName = "DS_CONTA_CORRENTE"
        Me.DS_CONTA_CORRENTE_CP.HeaderText = "Banco / Conta"
        Me.DS_CONTA_CORRENTE_CP.Name = "DS_CONTA_CORRENTE_CP"
        '
        'VL_SALDO_CP
        '
        Me.VL_SALDO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO_CP.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        DataGridViewCellStyle15.NullValue = "0"
        Me.VL_SALDO_CP.DefaultCellStyle = DataGridViewCellStyle15
        Me.VL_SALDO_CP.HeaderText = "Vl. Saldo"
        Me.VL_SALDO_CP.Name = "VL_SALDO_CP"
        Me.VL_SALDO_CP.Width = 75
        '
        'VL_JURO_CP
        '
        Me.VL_JURO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JURO_CP.DataPropertyName = "VL_JURO"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N2"
        DataGridViewCellStyle16.NullValue = "0"
        Me.VL_JURO_CP.DefaultCellStyle = DataGridViewCellStyle16
        Me.VL_JURO_CP.HeaderText = "Vl. Juros"
        Me.VL_JURO_CP.Name = "VL_JURO_CP"
        Me.VL_JURO_CP.Width = 75
        '
        'VL_DESCONTO_CP
        '
        Me.VL_DESCONTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO_CP.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "N2"
        DataGridViewCellStyle17.NullValue = "0"
        Me.VL_DESCONTO_CP.DefaultCellStyle = DataGridViewCellStyle17
        Me.VL_DESCONTO_CP.HeaderText = "Vl. Descontos"
        Me.VL_DESCONTO_CP.Name = "VL_DESCONTO_CP"
        Me.VL_DESCONTO_CP.Width = 90
        '
        'DS_OBS_BAIXA_CP
        '
        Me.DS_OBS_BAIXA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_BAIXA_CP.DataPropertyName = "DS_OBS_BAIXA"
        Me.DS_OBS_BAIXA_CP.HeaderText = "Obs. Baixa"
        Me.DS_OBS_BAIXA_CP.Name = "DS_OBS_BAIXA_CP"
        Me.DS_OBS_BAIXA_CP.Width = 150
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 436)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1430, 10)
        Me.Panel1.TabIndex = 107
        '
        'tab_Transferencia
        '
        Me.tab_Transferencia.Controls.Add(Me.dgv_Tranferencias)
        Me.tab_Transferencia.Controls.Add(Me.Panel2)
        Me.tab_Transferencia.Location = New System.Drawing.Point(4, 22)
        Me.tab_Transferencia.Name = "tab_Transferencia"
        Me.tab_Transferencia.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Transferencia.Size = New System.Drawing.Size(1436, 449)
        Me.tab_Transferencia.TabIndex = 2
        Me.tab_Transferencia.Text = "Transferências"
        Me.tab_Transferencia.UseVisualStyleBackColor = True
        '
        'dgv_Tranferencias
        '
        Me.dgv_Tranferencias.AllowUserToAddRows = False
        Me.dgv_Tranferencias.AllowUserToDeleteRows = False
        Me.dgv_Tranferencias.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Tranferencias.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Tranferencias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_TRANSFERENCIA, Me.CD_FILIAL_TRANSFERENCIA, Me.DS_ORIGEM_TRANSFERENCIA, Me.CD_TRANSFERENCIA, Me.NR_DOCUMENTO_TRANSFERENCIA, Me.NR_CHEQUE_TRANSFERENCIA, Me.DT_TRANSFERENCIA, Me.DS_CONTA_CORRENTE_SAIDA_TRANSFERENCIA, Me.DS_CONTA_CORRENTE_ENTRADA_TRANSFERENCIA, Me.VL_TRANSFERENCIA})
        Me.dgv_Tranferencias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Tranferencias.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Tranferencias.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Tranferencias.Name = "dgv_Tranferencias"
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Tranferencias.RowsDefaultCellStyle = DataGridViewCellStyle18
        Me.dgv_Tranferencias.RowTemplate.Height = 16
        Me.dgv_Tranferencias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Tranferencias.Size = New System.Drawing.Size(1430, 406)
        Me.dgv_Tranferencias.TabIndex = 108
        '
        'CD_EMPRESA_TRANSFERENCIA
        '
        Me.CD_EMPRESA_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_TRANSFERENCIA.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA_TRANSFERENCIA.DefaultCellStyle = DataGridViewCellStyle19
        Me.CD_EMPRESA_TRANSFERENCIA.FillWeight = 10.15228!
        Me.CD_EMPRESA_TRANSFERENCIA.HeaderText = "Emp."
        Me.CD_EMPRESA_TRANSFERENCIA.Name = "CD_EMPRESA_TRANSFERENCIA"
        Me.CD_EMPRESA_TRANSFERENCIA.Width = 40
        '
        'CD_FILIAL_TRANSFERENCIA
        '
        Me.CD_FILIAL_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_TRANSFERENCIA.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_TRANSFERENCIA.DefaultCellStyle = DataGridViewCellStyle20
        Me.CD_FILIAL_TRANSFERENCIA.HeaderText = "Filial"
        Me.CD_FILIAL_TRANSFERENCIA.Name = "CD_FILIAL_TRANSFERENCIA"
        Me.CD_FILIAL_TRANSFERENCIA.Width = 40
        '
        'DS_ORIGEM_TRANSFERENCIA
        '
        Me.DS_ORIGEM_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ORIGEM_TRANSFERENCIA.DataPropertyName = "DS_ORIGEM"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ORIGEM_TRANSFERENCIA.DefaultCellStyle = DataGridViewCellStyle21
        Me.DS_ORIGEM_TRANSFERENCIA.HeaderText = "OR"
        Me.DS_ORIGEM_TRANSFERENCIA.Name = "DS_ORIGEM_TRANSFERENCIA"
        Me.DS_ORIGEM_TRANSFERENCIA.Width = 35
        '
        'CD_TRANSFERENCIA
        '
        Me.CD_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TRANSFERENCIA.DataPropertyName = "CD_TRANSFERENCIA"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_TRANSFERENCIA.DefaultCellStyle = DataGridViewCellStyle22
        Me.CD_TRANSFERENCIA.HeaderText = "Lanc."
        Me.CD_TRANSFERENCIA.Name = "CD_TRANSFERENCIA"
        Me.CD_TRANSFERENCIA.Width = 66
        '
        'NR_DOCUMENTO_TRANSFERENCIA
        '
        Me.NR_DOCUMENTO_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO_TRANSFERENCIA.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_DOCUMENTO_TRANSFERENCIA.DefaultCellStyle = DataGridViewCellStyle23
        Me.NR_DOCUMENTO_TRANSFERENCIA.HeaderText = "Nr. Documento"
        Me.NR_DOCUMENTO_TRANSFERENCIA.Name = "NR_DOCUMENTO_TRANSFERENCIA"
        '
        'NR_CHEQUE_TRANSFERENCIA
        '
        Me.NR_CHEQUE_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CHEQUE_TRANSFERENCIA.DataPropertyName = "NR_CHEQUE"
        Me.NR_CHEQUE_TRANSFERENCIA.HeaderText = "Nr. Cheque"
        Me.NR_CHEQUE_TRANSFERENCIA.Name = "NR_CHEQUE_TRANSFERENCIA"
        Me.NR_CHEQUE_TRANSFERENCIA.Width = 75
        '
        'DT_TRANSFERENCIA
        '
        Me.DT_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_TRANSFERENCIA.DataPropertyName = "DT_TRANSFERENCIA"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle24.Format = "d"
        DataGridViewCellStyle24.NullValue = Nothing
        Me.DT_TRANSFERENCIA.DefaultCellStyle = DataGridViewCellStyle24
        Me.DT_TRANSFERENCIA.HeaderText = "Dt. Transferência"
        Me.DT_TRANSFERENCIA.Name = "DT_TRANSFERENCIA"
        Me.DT_TRANSFERENCIA.Width = 115
        '
        'DS_CONTA_CORRENTE_SAIDA_TRANSFERENCIA
        '
        Me.DS_CONTA_CORRENTE_SAIDA_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTA_CORRENTE_SAIDA_TRANSFERENCIA.DataPropertyName = "DS_CONTA_CORRENTE_SAIDA"
        Me.DS_CONTA_CORRENTE_SAIDA_TRANSFERENCIA.HeaderText = "Banco / Conta Saída"
        Me.DS_CONTA_CORRENTE_SAIDA_TRANSFERENCIA.Name = "DS_CONTA_CORRENTE_SAIDA_TRANSFERENCIA"
        Me.DS_CONTA_CORRENTE_SAIDA_TRANSFERENCIA.Width = 200
        '
        'DS_CONTA_CORRENTE_ENTRADA_TRANSFERENCIA
        '
        Me.DS_CONTA_CORRENTE_ENTRADA_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTA_CORRENTE_ENTRADA_TRANSFERENCIA.DataPropertyName = "DS_CONTA_CORRENTE_ENTRADA"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_CONTA_CORRENTE_ENTRADA_TRANSFERENCIA.DefaultCellStyle = DataGridViewCellStyle25
        Me.DS_CONTA_CORRENTE_ENTRADA_TRANSFERENCIA.HeaderText = "Banco / Conta Entrada"
        Me.DS_CONTA_CORRENTE_ENTRADA_TRANSFERENCIA.Name = "DS_CONTA_CORRENTE_ENTRADA_TRANSFERENCIA"
        Me.DS_CONTA_CORRENTE_ENTRADA_TRANSFERENCIA.Width = 200
        '
        'VL_TRANSFERENCIA
        '
        Me.VL_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TRANSFERENCIA.DataPropertyName = "VL_TRANSFERENCIA"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TRANSFERENCIA.DefaultCellStyle = DataGridViewCellStyle26
        Me.VL_TRANSFERENCIA.HeaderText = "Vl. Transferência"
        Me.VL_TRANSFERENCIA.Name = "VL_TRANSFERENCIA"
        Me.VL_TRANSFERENCIA.Width = 115
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.dgv_Total_Tranferencias)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(3, 409)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1430, 37)
        Me.Panel2.TabIndex = 107
        '
        'dgv_Total_Tranferencias
        '
        Me.dgv_Total_Tranferencias.AllowUserToAddRows = False
        Me.dgv_Total_Tranferencias.AllowUserToDeleteRows = False
        Me.dgv_Total_Tranferencias.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Total_Tranferencias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Total_Tranferencias.ColumnHeadersVisible = False
        Me.dgv_Total_Tranferencias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn117, Me.DataGridViewTextBoxColumn118, Me.DataGridViewTextBoxColumn119, Me.DataGridViewTextBoxColumn120, Me.DataGridViewTextBoxColumn121, Me.DataGridViewTextBoxColumn122, Me.DataGridViewTextBoxColumn123, Me.DataGridViewTextBoxColumn124, Me.DataGridViewTextBoxColumn125, Me.DataGridViewTextBoxColumn126})
        Me.dgv_Total_Tranferencias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Total_Tranferencias.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Total_Tranferencias.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Total_Tranferencias.Name = "dgv_Total_Tranferencias"
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Total_Tranferencias.RowsDefaultCellStyle = DataGridViewCellStyle27
        Me.dgv_Total_Tranferencias.RowTemplate.Height = 16
        Me.dgv_Total_Tranferencias.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgv_Total_Tranferencias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Total_Tranferencias.Size = New System.Drawing.Size(1430, 37)
        Me.dgv_Total_Tranferencias.TabIndex = 109
        '
        'DataGridViewTextBoxColumn117
        '
        Me.DataGridViewTextBoxColumn117.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn117.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn117.DefaultCellStyle = DataGridViewCellStyle28
        Me.DataGridViewTextBoxColumn117.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn117.HeaderText = "Emp."
        Me.DataGridViewTextBoxColumn117.Name = "DataGridViewTextBoxColumn117"
        Me.DataGridViewTextBoxColumn117.Width = 40
        '
        'DataGridViewTextBoxColumn118
        '
        Me.DataGridViewTextBoxColumn118.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn118.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn118.DefaultCellStyle = DataGridViewCellStyle29
        Me.DataGridViewTextBoxColumn118.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn118.Name = "DataGridViewTextBoxColumn118"
        Me.DataGridViewTextBoxColumn118.Width = 40
        '
        'DataGridViewTextBoxColumn119
        '
        Me.DataGridViewTextBoxColumn119.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn119.DataPropertyName = "DS_ORIGEM"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn119.DefaultCellStyle = DataGridViewCellStyle30
        Me.DataGridViewTextBoxColumn119.HeaderText = "OR"
        Me.DataGridViewTextBoxColumn119.Name = "DataGridViewTextBoxColumn119"
        Me.DataGridViewTextBoxColumn119.Width = 35
        '
        'DataGridViewTextBoxColumn120
        '
        Me.DataGridViewTextBoxColumn120.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn120.DataPropertyName = "CD_TRANSFERENCIA"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn120.DefaultCellStyle = DataGridViewCellStyle31
        Me.DataGridViewTextBoxColumn120.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn120.Name = "DataGridViewTextBoxColumn120"
        Me.DataGridViewTextBoxColumn120.Width = 66
        '
        'DataGridViewTextBoxColumn121
        '
        Me.DataGridViewTextBoxColumn121.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn121.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn121.DefaultCellStyle = DataGridViewCellStyle32
        Me.DataGridViewTextBoxColumn121.HeaderText = "Numero Documento"
        Me.DataGridViewTextBoxColumn121.Name = "DataGridViewTextBoxColumn121"
        Me.DataGridViewTextBoxColumn121.Width = 75
        '
        'DataGridViewTextBoxColumn122
        '
        Me.DataGridViewTextBoxColumn122.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn122.DataPropertyName = "NR_CHEQUE"
        Me.DataGridViewTextBoxColumn122.HeaderText = "Numero Cheque"
        Me.DataGridViewTextBoxColumn122.Name = "DataGridViewTextBoxColumn122"
        Me.DataGridViewTextBoxColumn122.Width = 75
        '
        'DataGridViewTextBoxColumn123
        '
        Me.DataGridViewTextBoxColumn123.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn123.DataPropertyName = "DT_TRANSFERENCIA"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle33.Format = "d"
        DataGridViewCellStyle33.NullValue = Nothing
        Me.DataGridViewTextBoxColumn123.DefaultCellStyle = DataGridViewCellStyle33
        Me.DataGridViewTextBoxColumn123.HeaderText = "Data Transferência"
        Me.DataGridViewTextBoxColumn123.Name = "DataGridViewTextBoxColumn123"
        Me.DataGridViewTextBoxColumn123.Width = 90
        '
        'DataGridViewTextBoxColumn124
        '
        Me.DataGridViewTextBoxColumn124.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn124.DataPropertyName = "DS_CONTA_CORRENTE_SAIDA"
        Me.DataGridViewTextBoxColumn124.HeaderText = "Banco / Conta Corrente Saída"
        Me.DataGridViewTextBoxColumn124.Name = "DataGridViewTextBoxColumn124"
        Me.DataGridViewTextBoxColumn124.Width = 200
        '
        'DataGridViewTextBoxColumn125
        '
        Me.DataGridViewTextBoxColumn125.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn125.DataPropertyName = "DS_CONTA_CORRENTE_ENTRADA"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn125.DefaultCellStyle = DataGridViewCellStyle34
        Me.DataGridViewTextBoxColumn125.HeaderText = "Banco / Conta Corrente Entrada"
        Me.DataGridViewTextBoxColumn125.Name = "DataGridViewTextBoxColumn125"
        Me.DataGridViewTextBoxColumn125.Width = 200
        '
        'DataGridViewTextBoxColumn126
        '
        Me.DataGridViewTextBoxColumn126.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn126.DataPropertyName = "VL_TRANSFERENCIA"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn126.DefaultCellStyle = DataGridViewCellStyle35
        Me.DataGridViewTextBoxColumn126.HeaderText = "Valor Transferência"
        Me.DataGridViewTextBoxColumn126.Name = "DataGridViewTextBoxColumn126"
        '
        'tab_Faturamento
        '
        Me.tab_Faturamento.Controls.Add(Me.dgv_Faturamento)
        Me.tab_Faturamento.Controls.Add(Me.tab_Faturamento_Principal)
        Me.tab_Faturamento.Controls.Add(Me.Panel3)
        Me.tab_Faturamento.Location = New System.Drawing.Point(4, 22)
        Me.tab_Faturamento.Name = "tab_Faturamento"
        Me.tab_Faturamento.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Faturamento.Size = New System.Drawing.Size(1436, 449)
        Me.tab_Faturamento.TabIndex = 3
        Me.tab_Faturamento.Text = "Faturamento"
        Me.tab_Faturamento.UseVisualStyleBackColor = True
        '
        'dgv_Faturamento
        '
        Me.dgv_Faturamento.AllowUserToAddRows = False
        Me.dgv_Faturamento.AllowUserToDeleteRows = False
        Me.dgv_Faturamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Faturamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Faturamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Faturamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA_FATURAMENTO, Me.CD_FILIAL_FATURAMENTO, Me.CD_LANCAMENTO_FATURAMENTO, Me.NR_DOCUMENTO_FATURAMENTO, Me.NR_NUMERO_NFSE, Me.DATA_EMISSAO_FATURAMENTO, Me.DT_EMISSAO_PEDIDO, Me.DT_ENTREGA_PEDIDO, Me.DS_STATUS_FATURAMENTO, Me.NR_ORDEM_COMPRA_FATURAMENTO, Me.DS_CARTEIRA_FATURAMENTO, Me.DS_FORMA_PAGAMENTO_FATURAMENTO, Me.VL_TOTAL_FATURAMENTO})
        Me.dgv_Faturamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Faturamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Faturamento.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Faturamento.Name = "dgv_Faturamento"
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Faturamento.RowsDefaultCellStyle = DataGridViewCellStyle36
        Me.dgv_Faturamento.RowTemplate.Height = 16
        Me.dgv_Faturamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Faturamento.Size = New System.Drawing.Size(1430, 193)
        Me.dgv_Faturamento.TabIndex = 112
        '
        'CD_EMPRESA_FATURAMENTO
        '
        Me.CD_EMPRESA_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA_FATURAMENTO.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA_FATURAMENTO.DefaultCellStyle = DataGridViewCellStyle37
        Me.CD_EMPRESA_FATURAMENTO.FillWeight = 10.15228!
        Me.CD_EMPRESA_FATURAMENTO.HeaderText = "Emp."
        Me.CD_EMPRESA_FATURAMENTO.Name = "CD_EMPRESA_FATURAMENTO"
        Me.CD_EMPRESA_FATURAMENTO.Width = 40
        '
        'CD_FILIAL_FATURAMENTO
        '
        Me.CD_FILIAL_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_FATURAMENTO.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_FATURAMENTO.DefaultCellStyle = DataGridViewCellStyle38
        Me.CD_FILIAL_FATURAMENTO.HeaderText = "Filial"
        Me.CD_FILIAL_FATURAMENTO.Name = "CD_FILIAL_FATURAMENTO"
        Me.CD_FILIAL_FATURAMENTO.Width = 40
        '
        'CD_LANCAMENTO_FATURAMENTO
        '
        Me.CD_LANCAMENTO_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO_FATURAMENTO.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO_FATURAMENTO.DefaultCellStyle = DataGridViewCellStyle39
        Me.CD_LANCAMENTO_FATURAMENTO.HeaderText = "Lanc."
        Me.CD_LANCAMENTO_FATURAMENTO.Name = "CD_LANCAMENTO_FATURAMENTO"
        Me.CD_LANCAMENTO_FATURAMENTO.Width = 66
        '
        'NR_DOCUMENTO_FATURAMENTO
        '
        Me.NR_DOCUMENTO_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO_FATURAMENTO.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_DOCUMENTO_FATURAMENTO.DefaultCellStyle = DataGridViewCellStyle40
        Me.NR_DOCUMENTO_FATURAMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO_FATURAMENTO.Name = "NR_DOCUMENTO_FATURAMENTO"
        Me.NR_DOCUMENTO_FATURAMENTO.Width = 75
        '
        'NR_NUMERO_NFSE
        '
        Me.NR_NUMERO_NFSE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NUMERO_NFSE.DataPropertyName = "NR_NUMERO_NFSE"
        Me.NR_NUMERO_NFSE.HeaderText = "Nº NFs-e"
        Me.NR_NUMERO_NFSE.Name = "NR_NUMERO_NFSE"
        '
        'DATA_EMISSAO_FATURAMENTO
        '
        Me.DATA_EMISSAO_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DATA_EMISSAO_FATURAMENTO.DataPropertyName = "DT_EMISSAO"
        Me.DATA_EMISSAO_FATURAMENTO.HeaderText = "Dt. Emissão"
        Me.DATA_EMISSAO_FATURAMENTO.Name = "DATA_EMISSAO_FATURAMENTO"
        '
        'DT_EMISSAO_PEDIDO
        '
        Me.DT_EMISSAO_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_PEDIDO.DataPropertyName = "DT_EMISSAO_PEDIDO"
        Me.DT_EMISSAO_PEDIDO.HeaderText = "Dt. Pedido"
        Me.DT_EMISSAO_PEDIDO.Name = "DT_EMISSAO_PEDIDO"
        '
        'DT_ENTREGA_PEDIDO
        '
        Me.DT_ENTREGA_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ENTREGA_PEDIDO.DataPropertyName = "DT_ENTREGA_PEDIDO"
        Me.DT_ENTREGA_PEDIDO.HeaderText = "Dt. Entrega Pedido"
        Me.DT_ENTREGA_PEDIDO.Name = "DT_ENTREGA_PEDIDO"
        Me.DT_ENTREGA_PEDIDO.Width = 140
        '
        'DS_STATUS_FATURAMENTO
        '
        Me.DS_STATUS_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_FATURAMENTO.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS_FATURAMENTO.HeaderText = "Status"
        Me.DS_STATUS_FATURAMENTO.Name = "DS_STATUS_FATURAMENTO"
        Me.DS_STATUS_FATURAMENTO.Width = 200
        '
        'NR_ORDEM_COMPRA_FATURAMENTO
        '
        Me.NR_ORDEM_COMPRA_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ORDEM_COMPRA_FATURAMENTO.DataPropertyName = "NR_ORDEM_COMPRA"
        Me.NR_ORDEM_COMPRA_FATURAMENTO.HeaderText = "Ord. Comp."
        Me.NR_ORDEM_COMPRA_FATURAMENTO.Name = "NR_ORDEM_COMPRA_FATURAMENTO"
        '
        'DS_CARTEIRA_FATURAMENTO
        '
        Me.DS_CARTEIRA_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA_FATURAMENTO.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA_FATURAMENTO.HeaderText = "Carteira"
        Me.DS_CARTEIRA_FATURAMENTO.Name = "DS_CARTEIRA_FATURAMENTO"
        '
        'DS_FORMA_PAGAMENTO_FATURAMENTO
        '
        Me.DS_FORMA_PAGAMENTO_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO_FATURAMENTO.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO_FATURAMENTO.HeaderText = "Forma Pagamento"
        Me.DS_FORMA_PAGAMENTO_FATURAMENTO.Name = "DS_FORMA_PAGAMENTO_FATURAMENTO"
        Me.DS_FORMA_PAGAMENTO_FATURAMENTO.Width = 150
        '
        'VL_TOTAL_FATURAMENTO
        '
        Me.VL_TOTAL_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_FATURAMENTO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_FATURAMENTO.DefaultCellStyle = DataGridViewCellStyle41
        Me.VL_TOTAL_FATURAMENTO.HeaderText = "Valor Nota"
        Me.VL_TOTAL_FATURAMENTO.Name = "VL_TOTAL_FATURAMENTO"
        Me.VL_TOTAL_FATURAMENTO.Width = 120
        '
        'tab_Faturamento_Principal
        '
        Me.tab_Faturamento_Principal.Controls.Add(Me.tab_Faturamento_Principal_Produtos)
        Me.tab_Faturamento_Principal.Controls.Add(Me.tab_Faturamento_Principal_Servicos)
        Me.tab_Faturamento_Principal.Controls.Add(Me.tab_Faturamento_Principal_Parcelas)
        Me.tab_Faturamento_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tab_Faturamento_Principal.Location = New System.Drawing.Point(3, 196)
        Me.tab_Faturamento_Principal.Name = "tab_Faturamento_Principal"
        Me.tab_Faturamento_Principal.SelectedIndex = 0
        Me.tab_Faturamento_Principal.Size = New System.Drawing.Size(1430, 213)
        Me.tab_Faturamento_Principal.TabIndex = 111
        '
        'tab_Faturamento_Principal_Produtos
        '
        Me.tab_Faturamento_Principal_Produtos.Controls.Add(Me.dgv_Faturamento_Principal_Itens)
        Me.tab_Faturamento_Principal_Produtos.Location = New System.Drawing.Point(4, 22)
    End Sub

End Class
