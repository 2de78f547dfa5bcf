Partial Class frm_Importar_Folha_Pagamento
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Importar_Folha_Pagamento))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Importar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_DtCompetencia = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Referente = New System.Windows.Forms.TextBox()
        Me.X_Gerar_Desdobramentos = New System.Windows.Forms.CheckBox()
        Me.rb_Contas_APagar = New System.Windows.Forms.RadioButton()
        Me.rb_Lancamento_Diario = New System.Windows.Forms.RadioButton()
        Me.gb_Desdobramentos = New System.Windows.Forms.GroupBox()
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial = New System.Windows.Forms.Button()
        Me.btn_Centro_Custo = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial = New System.Windows.Forms.TextBox()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Credito = New System.Windows.Forms.Label()
        Me.btn_Conta_Credito = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Conta_Credito = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Debito = New System.Windows.Forms.Label()
        Me.btn_Conta_Debito = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Conta_Debito = New System.Windows.Forms.TextBox()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmb_Padrao = New System.Windows.Forms.ComboBox()
        Me.txt_DtVencimento = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbl_Configuracao = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ed_Configuracao = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.btn_Arquivo_XML = New System.Windows.Forms.Button()
        Me.ed_Arquivo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_RESUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FUNCIONARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FUNCIONARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DEBITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ADIANTAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID_CONTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_CONTA = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.X_IMPORTAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.BTN_EXCLUIR_FUNCIONARIO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gb_Desdobramentos.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Executar, Me.btn_Importar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Nenhum, Me.btn_Todos})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(816, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Executar.ToolTipText = "Pesquisar Informações do Arquivo NF-e"
        '
        'btn_Importar
        '
        Me.btn_Importar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar.Image = CType(resources.GetObject("btn_Importar.Image"), System.Drawing.Image)
        Me.btn_Importar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar.Name = "btn_Importar"
        Me.btn_Importar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar.ToolTipText = "Importar Dados"
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos os Titulos"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txt_DtCompetencia)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txt_Referente)
        Me.Panel1.Controls.Add(Me.X_Gerar_Desdobramentos)
        Me.Panel1.Controls.Add(Me.rb_Contas_APagar)
        Me.Panel1.Controls.Add(Me.rb_Lancamento_Diario)
        Me.Panel1.Controls.Add(Me.gb_Desdobramentos)
        Me.Panel1.Controls.Add(Me.lbl_Historico)
        Me.Panel1.Controls.Add(Me.btn_Historico)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.txt_Historico)
        Me.Panel1.Controls.Add(Me.lbl_Conta_Credito)
        Me.Panel1.Controls.Add(Me.btn_Conta_Credito)
        Me.Panel1.Controls.Add(Me.Label30)
        Me.Panel1.Controls.Add(Me.txt_Conta_Credito)
        Me.Panel1.Controls.Add(Me.lbl_Conta_Debito)
        Me.Panel1.Controls.Add(Me.btn_Conta_Debito)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.txt_Conta_Debito)
        Me.Panel1.Controls.Add(Me.ed_Filial)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.btn_Filial)
        Me.Panel1.Controls.Add(Me.lbl_Filial)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.cmb_Padrao)
        Me.Panel1.Controls.Add(Me.txt_DtVencimento)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.lbl_Configuracao)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.ed_Configuracao)
        Me.Panel1.Controls.Add(Me.lbl_Conta_Corrente)
        Me.Panel1.Controls.Add(Me.btn_Conta_Corrente)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txt_Conta_Corrente)
        Me.Panel1.Controls.Add(Me.btn_Arquivo_XML)
        Me.Panel1.Controls.Add(Me.ed_Arquivo)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(816, 385)
        Me.Panel1.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(25, 202)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 13)
        Me.Label6.TabIndex = 248
        Me.Label6.Text = "Data Competência"
        '
        'txt_DtCompetencia
        '
        Me.txt_DtCompetencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtCompetencia.Location = New System.Drawing.Point(140, 198)
        Me.txt_DtCompetencia.Name = "txt_DtCompetencia"
        Me.txt_DtCompetencia.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtCompetencia.TabIndex = 15
        Me.txt_DtCompetencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(64, 250)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 246
        Me.Label5.Text = "Referente"
        '
        'txt_Referente
        '
        Me.txt_Referente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Referente.Location = New System.Drawing.Point(140, 246)
        Me.txt_Referente.MaxLength = 100
        Me.txt_Referente.Name = "txt_Referente"
        Me.txt_Referente.Size = New System.Drawing.Size(611, 21)
        Me.txt_Referente.TabIndex = 19
        '
        'X_Gerar_Desdobramentos
        '
        Me.X_Gerar_Desdobramentos.AutoSize = True
        Me.X_Gerar_Desdobramentos.Location = New System.Drawing.Point(140, 271)
        Me.X_Gerar_Desdobramentos.Name = "X_Gerar_Desdobramentos"
        Me.X_Gerar_Desdobramentos.Size = New System.Drawing.Size(183, 17)
        Me.X_Gerar_Desdobramentos.TabIndex = 20
        Me.X_Gerar_Desdobramentos.Text = "Gerar Desdobramento de Custos"
        Me.X_Gerar_Desdobramentos.UseVisualStyleBackColor = True
        '
        'rb_Contas_APagar
        '
        Me.rb_Contas_APagar.AutoSize = True
        Me.rb_Contas_APagar.Location = New System.Drawing.Point(530, 222)
        Me.rb_Contas_APagar.Name = "rb_Contas_APagar"
        Me.rb_Contas_APagar.Size = New System.Drawing.Size(99, 17)
        Me.rb_Contas_APagar.TabIndex = 18
        Me.rb_Contas_APagar.Text = "Contas à Pagar"
        Me.rb_Contas_APagar.UseVisualStyleBackColor = True
        '
        'rb_Lancamento_Diario
        '
        Me.rb_Lancamento_Diario.AutoSize = True
        Me.rb_Lancamento_Diario.Checked = True
        Me.rb_Lancamento_Diario.Location = New System.Drawing.Point(395, 222)
        Me.rb_Lancamento_Diario.Name = "rb_Lancamento_Diario"
        Me.rb_Lancamento_Diario.Size = New System.Drawing.Size(123, 17)
        Me.rb_Lancamento_Diario.TabIndex = 17
        Me.rb_Lancamento_Diario.TabStop = True
        Me.rb_Lancamento_Diario.Text = "Lançamentos Diários"
        Me.rb_Lancamento_Diario.UseVisualStyleBackColor = True
        '
        'gb_Desdobramentos
        '
        Me.gb_Desdobramentos.Controls.Add(Me.txt_Centro_Custo)
        Me.gb_Desdobramentos.Controls.Add(Me.lbl_Conta_Gerencial)
        Me.gb_Desdobramentos.Controls.Add(Me.Label4)
        Me.gb_Desdobramentos.Controls.Add(Me.btn_Conta_Gerencial)
        Me.gb_Desdobramentos.Controls.Add(Me.btn_Centro_Custo)
        Me.gb_Desdobramentos.Controls.Add(Me.Label44)
        Me.gb_Desdobramentos.Controls.Add(Me.lbl_Centro_Custo)
        Me.gb_Desdobramentos.Controls.Add(Me.txt_Conta_Gerencial)
        Me.gb_Desdobramentos.Enabled = False
        Me.gb_Desdobramentos.Location = New System.Drawing.Point(7, 296)
        Me.gb_Desdobramentos.Name = "gb_Desdobramentos"
        Me.gb_Desdobramentos.Size = New System.Drawing.Size(797, 80)
        Me.gb_Desdobramentos.TabIndex = 21
        Me.gb_Desdobramentos.TabStop = False
        Me.gb_Desdobramentos.Text = " Opções Gerar Desdobramento Automático de Custos "
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(134, 20)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 0
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial
        '
        Me.lbl_Conta_Gerencial.AutoSize = True
        Me.lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial.Location = New System.Drawing.Point(221, 48)
        Me.lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        Me.lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial.TabIndex = 248
        Me.lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        Me.lbl_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(27, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 245
        Me.Label4.Text = "Centro de Custo"
        '
        'btn_Conta_Gerencial
        '
        Me.btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial.Location = New System.Drawing.Point(194, 43)
        Me.btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial.TabIndex = 3
        Me.btn_Conta_Gerencial.TabStop = False
        Me.btn_Conta_Gerencial.Text = "..."
        Me.btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial.UseVisualStyleBackColor = True
        '
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(194, 19)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 1
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(30, 48)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(83, 13)
        Me.Label44.TabIndex = 247
        Me.Label44.Text = "Conta Gerencial"
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(221, 24)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo.TabIndex = 246
        Me.lbl_Centro_Custo.Text = "CENTRO CUSTO"
        Me.lbl_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Conta_Gerencial
        '
        Me.txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial.Location = New System.Drawing.Point(134, 44)
        Me.txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        Me.txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial.TabIndex = 2
        Me.txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(229, 154)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 241
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(201, 149)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 13
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(30, 154)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 13)
        Me.Label12.TabIndex = 244
        Me.Label12.Text = "Histórico Contábil"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(141, 150)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 12
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Credito
        '
        Me.lbl_Conta_Credito.AutoSize = True
        Me.lbl_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Credito.Location = New System.Drawing.Point(228, 106)
        Me.lbl_Conta_Credito.Name = "lbl_Conta_Credito"
        Me.lbl_Conta_Credito.Size = New System.Drawing.Size(154, 13)
        Me.lbl_Conta_Credito.TabIndex = 235
        Me.lbl_Conta_Credito.Text = "CONTA CONTABIL CREDITO"
        '
        'btn_Conta_Credito
        '
        Me.btn_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Credito.Location = New System.Drawing.Point(201, 101)
        Me.btn_Conta_Credito.Name = "btn_Conta_Credito"
        Me.btn_Conta_Credito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Credito.TabIndex = 9
        Me.btn_Conta_Credito.TabStop = False
        Me.btn_Conta_Credito.Text = "..."
        Me.btn_Conta_Credito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Credito.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(4, 106)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(116, 13)
        Me.Label30.TabIndex = 243
        Me.Label30.Text = "Conta Contábil Crédito"
        '
        'txt_Conta_Credito
        '
        Me.txt_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Credito.Location = New System.Drawing.Point(141, 102)
        Me.txt_Conta_Credito.Name = "txt_Conta_Credito"
        Me.txt_Conta_Credito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Credito.TabIndex = 8
        Me.txt_Conta_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Debito
        '
        Me.lbl_Conta_Debito.AutoSize = True
        Me.lbl_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Debito.Location = New System.Drawing.Point(228, 130)
        Me.lbl_Conta_Debito.Name = "lbl_Conta_Debito"
        Me.lbl_Conta_Debito.Size = New System.Drawing.Size(146, 13)
        Me.lbl_Conta_Debito.TabIndex = 238
        Me.lbl_Conta_Debito.Text = "CONTA CONTABIL DEBITO"
        '
        'btn_Conta_Debito
        '
        Me.btn_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Debito.Location = New System.Drawing.Point(201, 125)
        Me.btn_Conta_Debito.Name = "btn_Conta_Debito"
        Me.btn_Conta_Debito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Debito.TabIndex = 11
        Me.btn_Conta_Debito.TabStop = False
        Me.btn_Conta_Debito.Text = "..."
        Me.btn_Conta_Debito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Debito.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(8, 130)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 13)
        Me.Label13.TabIndex = 242
        Me.Label13.Text = "Conta Contábil Débito"
        '
        'txt_Conta_Debito
        '
        Me.txt_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Debito.Location = New System.Drawing.Point(141, 126)
        Me.txt_Conta_Debito.Name = "txt_Conta_Debito"
        Me.txt_Conta_Debito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Debito.TabIndex = 10
        Me.txt_Conta_Debito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(141, 54)
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 4
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(88, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 174
        Me.Label2.Text = "Filial"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(201, 53)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 5
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(229, 58)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 175
        Me.lbl_Filial.Text = "FILIAL"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(73, 226)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(47, 13)
        Me.Label24.TabIndex = 171
        Me.Label24.Text = "Padrão"
        '
        'cmb_Padrao
        '
        Me.cmb_Padrao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Padrao.FormattingEnabled = True
        Me.cmb_Padrao.Items.AddRange(New Object() {"MIVORIO - QUINZENA", "MIVORIO - SALÁRIO"})
        Me.cmb_Padrao.Location = New System.Drawing.Point(140, 222)
        Me.cmb_Padrao.Name = "cmb_Padrao"
        Me.cmb_Padrao.Size = New System.Drawing.Size(242, 21)
        Me.cmb_Padrao.TabIndex = 16
        Me.cmb_Padrao.TabStop = False
        '
        'txt_DtVencimento
        '
        Me.txt_DtVencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtVencimento.Location = New System.Drawing.Point(140, 174)
        Me.txt_DtVencimento.Name = "txt_DtVencimento"
        Me.txt_DtVencimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtVencimento.TabIndex = 14
        Me.txt_DtVencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 178)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 13)
        Me.Label10.TabIndex = 120
        Me.Label10.Text = "Data Vencimento"
        '
        'lbl_Configuracao
        '
        Me.lbl_Configuracao.AutoSize = True
        Me.lbl_Configuracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Configuracao.Location = New System.Drawing.Point(201, 34)
        Me.lbl_Configuracao.Name = "lbl_Configuracao"
        Me.lbl_Configuracao.Size = New System.Drawing.Size(95, 13)
        Me.lbl_Configuracao.TabIndex = 3
        Me.lbl_Configuracao.Text = "CONFIGURAÇÃO"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(39, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 117
        Me.Label3.Text = "Configuração"
        '
        'ed_Configuracao
        '
        Me.ed_Configuracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Configuracao.Location = New System.Drawing.Point(141, 30)
        Me.ed_Configuracao.Name = "ed_Configuracao"
        Me.ed_Configuracao.Size = New System.Drawing.Size(60, 21)
        Me.ed_Configuracao.TabIndex = 2
        Me.ed_Configuracao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(229, 82)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 114
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(201, 77)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 7
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(27, 82)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 13)
        Me.Label9.TabIndex = 113
        Me.Label9.Text = "Conta Corrente"
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(141, 78)
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 6
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Arquivo_XML
        '
        Me.btn_Arquivo_XML.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Arquivo_XML.Location = New System.Drawing.Point(751, 5)
        Me.btn_Arquivo_XML.Name = "btn_Arquivo_XML"
        Me.btn_Arquivo_XML.Size = New System.Drawing.Size(25, 23)
        Me.btn_Arquivo_XML.TabIndex = 1
        Me.btn_Arquivo_XML.Text = "..."
        Me.btn_Arquivo_XML.UseVisualStyleBackColor = True
        '
        'ed_Arquivo
        '
        Me.ed_Arquivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Arquivo.Location = New System.Drawing.Point(141, 6)
        Me.ed_Arquivo.Name = "ed_Arquivo"
        Me.ed_Arquivo.Size = New System.Drawing.Size(610, 21)
        Me.ed_Arquivo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(69, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 106
        Me.Label1.Text = "Arquivo"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ID, Me.DT_VENCIMENTO, Me.DS_RESUMO, Me.CD_FUNCIONARIO, Me.DS_FUNCIONARIO, Me.VL_CREDITO, Me.VL_DEBITO, Me.VL_ADIANTAMENTO, Me.VL_SALDO, Me.CD_ID_CONTA, Me.BTN_CONTA, Me.X_IMPORTAR, Me.BTN_EXCLUIR_FUNCIONARIO})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 410)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgv_Pesquisa.RowTemplate.Height = 18
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(816, 205)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.ReadOnly = True
        Me.CD_ID.Visible = False
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.HeaderText = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.ReadOnly = True
        Me.DT_VENCIMENTO.Visible = False
        '
        'DS_RESUMO
        '
        Me.DS_RESUMO.DataPropertyName = "DS_RESUMO"
        Me.DS_RESUMO.HeaderText = "DS_REFERENTE"
        Me.DS_RESUMO.Name = "DS_RESUMO"
        Me.DS_RESUMO.ReadOnly = True
        Me.DS_RESUMO.Visible = False
        '
        'CD_FUNCIONARIO
        '
        Me.CD_FUNCIONARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FUNCIONARIO.DataPropertyName = "CD_FUNCIONARIO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FUNCIONARIO.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_FUNCIONARIO.HeaderText = "Cód."
        Me.CD_FUNCIONARIO.Name = "CD_FUNCIONARIO"
        Me.CD_FUNCIONARIO.ReadOnly = True
        Me.CD_FUNCIONARIO.Width = 50
        '
        'DS_FUNCIONARIO
        '
        Me.DS_FUNCIONARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FUNCIONARIO.DataPropertyName = "DS_FUNCIONARIO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.DS_FUNCIONARIO.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_FUNCIONARIO.HeaderText = "Funcionário"
        Me.DS_FUNCIONARIO.Name = "DS_FUNCIONARIO"
        Me.DS_FUNCIONARIO.ReadOnly = True
        '
        'VL_CREDITO
        '
        Me.VL_CREDITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CREDITO.DataPropertyName = "VL_CREDITO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.VL_CREDITO.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_CREDITO.HeaderText = "Vl. Crédito"
        Me.VL_CREDITO.Name = "VL_CREDITO"
        Me.VL_CREDITO.ReadOnly = True
        '
        'VL_DEBITO
        '
        Me.VL_DEBITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DEBITO.DataPropertyName = "VL_DEBITO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.VL_DEBITO.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_DEBITO.HeaderText = "Vl. Débito"
        Me.VL_DEBITO.Name = "VL_DEBITO"
        Me.VL_DEBITO.ReadOnly = True
        '
        'VL_ADIANTAMENTO
        '
        Me.VL_ADIANTAMENTO.DataPropertyName = "VL_ADIANTAMENTO"
        Me.VL_ADIANTAMENTO.HeaderText = "VL_ADIANTAMENTO"
        Me.VL_ADIANTAMENTO.Name = "VL_ADIANTAMENTO"
        Me.VL_ADIANTAMENTO.ReadOnly = True
        Me.VL_ADIANTAMENTO.Visible = False
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.ReadOnly = True
        '
        'CD_ID_CONTA
        '
        Me.CD_ID_CONTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ID_CONTA.DataPropertyName = "CD_ID_CONTA"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ID_CONTA.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_ID_CONTA.HeaderText = "CC Análise Crédito"
        Me.CD_ID_CONTA.Name = "CD_ID_CONTA"
        Me.CD_ID_CONTA.Width = 150
        '
        'BTN_CONTA
        '
        Me.BTN_CONTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_CONTA.DataPropertyName = "BTN_CONTA"
        Me.BTN_CONTA.HeaderText = "..."
        Me.BTN_CONTA.Name = "BTN_CONTA"
        Me.BTN_CONTA.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BTN_CONTA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BTN_CONTA.Width = 30
        '
        'X_IMPORTAR
        '
        Me.X_IMPORTAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_IMPORTAR.DataPropertyName = "X_IMPORTAR"
        Me.X_IMPORTAR.HeaderText = "Importar"
        Me.X_IMPORTAR.Name = "X_IMPORTAR"
        Me.X_IMPORTAR.Width = 75
        '
        'BTN_EXCLUIR_FUNCIONARIO
        '
        Me.BTN_EXCLUIR_FUNCIONARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_EXCLUIR_FUNCIONARIO.DataPropertyName = "X_EXCLUIR"
        Me.BTN_EXCLUIR_FUNCIONARIO.HeaderText = "Remover"
        Me.BTN_EXCLUIR_FUNCIONARIO.Name = "BTN_EXCLUIR_FUNCIONARIO"
        '
        'frm_Importar_Folha_Pagamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(816, 615)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Importar_Folha_Pagamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Importar Folha de Pagamento"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gb_Desdobramentos.ResumeLayout(False)
        Me.gb_Desdobramentos.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
