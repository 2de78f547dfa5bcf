Partial Class frm_Financeiro_Cheques_Emitidos
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Cheques_Emitidos))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnu_Cheques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Copia_Cheques = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Copia_Cheque = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Movimentacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Nominal = New System.Windows.Forms.TextBox()
        Me.txt_DtLancamento = New System.Windows.Forms.TextBox()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Documento = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_VlCheque = New System.Windows.Forms.TextBox()
        Me.txt_DtBomPara = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbl_ValorExtenso = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Utilizacao = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.txt_DtBaixa = New System.Windows.Forms.TextBox()
        Me.lab_DtBaixa = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Baixado = New System.Windows.Forms.ComboBox()
        Me.lbl_Conta_Corrente_Transferencia = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Transferencia = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Transferencia = New System.Windows.Forms.TextBox()
        Me.lbl_Cheque_Vinculado_Baixa = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Copia_Cheque, Me.btn_Historico_Alteracoes, Me.btn_Detalhamento})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(886, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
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
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Cheques, Me.mnu_Copia_Cheques})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'mnu_Cheques
        '
        Me.mnu_Cheques.Name = "mnu_Cheques"
        Me.mnu_Cheques.Size = New System.Drawing.Size(154, 22)
        Me.mnu_Cheques.Text = "Cheques"
        '
        'mnu_Copia_Cheques
        '
        Me.mnu_Copia_Cheques.Name = "mnu_Copia_Cheques"
        Me.mnu_Copia_Cheques.Size = New System.Drawing.Size(154, 22)
        Me.mnu_Copia_Cheques.Text = "Cópia Cheques"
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
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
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
        Me.btn_Sair.ToolTipText = "Sair"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Copia_Cheque
        '
        Me.btn_Copia_Cheque.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Copia_Cheque.Image = CType(resources.GetObject("btn_Copia_Cheque.Image"), System.Drawing.Image)
        Me.btn_Copia_Cheque.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Copia_Cheque.Name = "btn_Copia_Cheque"
        Me.btn_Copia_Cheque.Size = New System.Drawing.Size(23, 22)
        Me.btn_Copia_Cheque.Text = "Copiar Registro Atual"
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Movimentacao})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Movimentacao
        '
        Me.btn_Movimentacao.Name = "btn_Movimentacao"
        Me.btn_Movimentacao.Size = New System.Drawing.Size(154, 22)
        Me.btn_Movimentacao.Text = "Movimentação"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(111, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(257, 82)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 28
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(232, 77)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 5
        Me.btn_Entidade.TabStop = False
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(34, 82)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(122, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Cliente / Fornecedor"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(171, 78)
        Me.txt_Entidade.MaxLength = 6
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 4
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(257, 106)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 34
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(232, 101)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 7
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(124, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(171, 102)
        Me.txt_Filial.MaxLength = 6
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 6
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(49, 178)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(107, 13)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "Data Lançamento"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(86, 395)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Tag = "tag_obs"
        Me.Label2.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(171, 390)
        Me.txt_OBS.MaxLength = 200
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(677, 54)
        Me.txt_OBS.TabIndex = 22
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(112, 298)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 13)
        Me.Label10.TabIndex = 81
        Me.Label10.Tag = "tag_nominal"
        Me.Label10.Text = "Nominal"
        '
        'txt_Nominal
        '
        Me.txt_Nominal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nominal.Location = New System.Drawing.Point(171, 294)
        Me.txt_Nominal.Name = "txt_Nominal"
        Me.txt_Nominal.Size = New System.Drawing.Size(677, 21)
        Me.txt_Nominal.TabIndex = 18
        Me.txt_Nominal.Tag = "tag_nominal"
        '
        'txt_DtLancamento
        '
        Me.txt_DtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtLancamento.Location = New System.Drawing.Point(171, 174)
        Me.txt_DtLancamento.Name = "txt_DtLancamento"
        Me.txt_DtLancamento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtLancamento.TabIndex = 12
        Me.txt_DtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(257, 226)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 97
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(232, 221)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 15
        Me.btn_Historico.Tag = "tag_historico"
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(66, 226)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 96
        Me.Label6.Tag = "tag_historico"
        Me.Label6.Text = "Histórico Contábil"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(171, 222)
        Me.txt_Historico.MaxLength = 6
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 14
        Me.txt_Historico.Tag = "tag_historico"
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(257, 130)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 95
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(232, 125)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 9
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(60, 130)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 13)
        Me.Label11.TabIndex = 94
        Me.Label11.Text = "Conta Corrente "
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(171, 126)
        Me.txt_Conta_Corrente.MaxLength = 6
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 8
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(60, 274)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 13)
        Me.Label13.TabIndex = 120
        Me.Label13.Text = "Número Cheque"
        '
        'txt_Documento
        '
        Me.txt_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Documento.Location = New System.Drawing.Point(171, 270)
        Me.txt_Documento.MaxLength = 10
        Me.txt_Documento.Name = "txt_Documento"
        Me.txt_Documento.Size = New System.Drawing.Size(86, 21)
        Me.txt_Documento.TabIndex = 17
        Me.txt_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(75, 250)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 13)
        Me.Label12.TabIndex = 124
        Me.Label12.Text = "Valor Cheque"
        '
        'txt_VlCheque
        '
        Me.txt_VlCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCheque.Location = New System.Drawing.Point(171, 246)
        Me.txt_VlCheque.Name = "txt_VlCheque"
        Me.txt_VlCheque.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCheque.TabIndex = 16
        Me.txt_VlCheque.Text = "0,00"
        Me.txt_VlCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DtBomPara
        '
        Me.txt_DtBomPara.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtBomPara.Location = New System.Drawing.Point(171, 198)
        Me.txt_DtBomPara.Name = "txt_DtBomPara"
        Me.txt_DtBomPara.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtBomPara.TabIndex = 13
        Me.txt_DtBomPara.Tag = "tag_DtBom_Para"
        Me.txt_DtBomPara.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(78, 202)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 13)
        Me.Label15.TabIndex = 126
        Me.Label15.Tag = "tag_DtBom_Para"
        Me.Label15.Text = "Data Bom Para"
        '
        'lbl_ValorExtenso
        '
        Me.lbl_ValorExtenso.AutoSize = True
        Me.lbl_ValorExtenso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ValorExtenso.Location = New System.Drawing.Point(263, 249)
        Me.lbl_ValorExtenso.Name = "lbl_ValorExtenso"
        Me.lbl_ValorExtenso.Size = New System.Drawing.Size(105, 13)
        Me.lbl_ValorExtenso.TabIndex = 127
        Me.lbl_ValorExtenso.Text = "Valor em Extenso"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(84, 322)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(72, 13)
        Me.Label17.TabIndex = 129
        Me.Label17.Tag = "tag_utilizacao"
        Me.Label17.Text = "Utilizado Para"
        '
        'txt_Utilizacao
        '
        Me.txt_Utilizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Utilizacao.Location = New System.Drawing.Point(171, 318)
        Me.txt_Utilizacao.Name = "txt_Utilizacao"
        Me.txt_Utilizacao.Size = New System.Drawing.Size(677, 21)
        Me.txt_Utilizacao.TabIndex = 19
        Me.txt_Utilizacao.Tag = "tag_utilizacao"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(886, 22)
        Me.stb_Usuarios.TabIndex = 1
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(171, 54)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 2
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(237, 58)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 3
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'txt_DtBaixa
        '
        Me.txt_DtBaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtBaixa.Location = New System.Drawing.Point(171, 366)
        Me.txt_DtBaixa.Name = "txt_DtBaixa"
        Me.txt_DtBaixa.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtBaixa.TabIndex = 21
        Me.txt_DtBaixa.Tag = "tag_dtbom_para"
        Me.txt_DtBaixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtBaixa
        '
        Me.lab_DtBaixa.AutoSize = True
        Me.lab_DtBaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtBaixa.Location = New System.Drawing.Point(97, 370)
        Me.lab_DtBaixa.Name = "lab_DtBaixa"
        Me.lab_DtBaixa.Size = New System.Drawing.Size(59, 13)
        Me.lab_DtBaixa.TabIndex = 234
        Me.lab_DtBaixa.Tag = "tag_dtbom_para"
        Me.lab_DtBaixa.Text = "Data Baixa"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(111, 346)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 233
        Me.Label4.Text = "Baixado"
        '
        'cmb_Baixado
        '
        Me.cmb_Baixado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Baixado.FormattingEnabled = True
        Me.cmb_Baixado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Baixado.Location = New System.Drawing.Point(171, 342)
        Me.cmb_Baixado.Name = "cmb_Baixado"
        Me.cmb_Baixado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Baixado.TabIndex = 20
        '
        'lbl_Conta_Corrente_Transferencia
        '
        Me.lbl_Conta_Corrente_Transferencia.AutoSize = True
        Me.lbl_Conta_Corrente_Transferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Transferencia.Location = New System.Drawing.Point(257, 154)
        Me.lbl_Conta_Corrente_Transferencia.Name = "lbl_Conta_Corrente_Transferencia"
        Me.lbl_Conta_Corrente_Transferencia.Size = New System.Drawing.Size(197, 13)
        Me.lbl_Conta_Corrente_Transferencia.TabIndex = 247
        Me.lbl_Conta_Corrente_Transferencia.Text = "CONTA CORRENTE TRANSFERENCIA"
        '
        'btn_Conta_Corrente_Transferencia
        '
        Me.btn_Conta_Corrente_Transferencia.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Transferencia.Location = New System.Drawing.Point(232, 149)
        Me.btn_Conta_Corrente_Transferencia.Name = "btn_Conta_Corrente_Transferencia"
        Me.btn_Conta_Corrente_Transferencia.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Transferencia.TabIndex = 11
        Me.btn_Conta_Corrente_Transferencia.Text = "..."
        Me.btn_Conta_Corrente_Transferencia.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Transferencia.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(151, 13)
        Me.Label5.TabIndex = 246
        Me.Label5.Text = "Conta Corrente Transferência"
        '
        'txt_Conta_Corrente_Transferencia
        '
        Me.txt_Conta_Corrente_Transferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Transferencia.Location = New System.Drawing.Point(171, 150)
        Me.txt_Conta_Corrente_Transferencia.MaxLength = 6
        Me.txt_Conta_Corrente_Transferencia.Name = "txt_Conta_Corrente_Transferencia"
        Me.txt_Conta_Corrente_Transferencia.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Transferencia.TabIndex = 10
        Me.txt_Conta_Corrente_Transferencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cheque_Vinculado_Baixa
        '
        Me.lbl_Cheque_Vinculado_Baixa.AutoSize = True
        Me.lbl_Cheque_Vinculado_Baixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cheque_Vinculado_Baixa.Location = New System.Drawing.Point(263, 273)
        Me.lbl_Cheque_Vinculado_Baixa.Name = "lbl_Cheque_Vinculado_Baixa"
        Me.lbl_Cheque_Vinculado_Baixa.Size = New System.Drawing.Size(105, 13)
        Me.lbl_Cheque_Vinculado_Baixa.TabIndex = 248
        Me.lbl_Cheque_Vinculado_Baixa.Text = "Valor em Extenso"
        '
        'frm_Financeiro_Cheques_Emitidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(886, 468)
        Me.Controls.Add(Me.lbl_Cheque_Vinculado_Baixa)
        Me.Controls.Add(Me.lbl_Conta_Corrente_Transferencia)
        Me.Controls.Add(Me.btn_Conta_Corrente_Transferencia)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txt_Conta_Corrente_Transferencia)
        Me.Controls.Add(Me.txt_DtBaixa)
        Me.Controls.Add(Me.lab_DtBaixa)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmb_Baixado)
        Me.Controls.Add(Me.txt_Codigo)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txt_Utilizacao)
        Me.Controls.Add(Me.lbl_ValorExtenso)
        Me.Controls.Add(Me.txt_DtBomPara)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txt_VlCheque)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txt_Documento)
        Me.Controls.Add(Me.lbl_Historico)
        Me.Controls.Add(Me.btn_Historico)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_Historico)
        Me.Controls.Add(Me.lbl_Conta_Corrente)
        Me.Controls.Add(Me.btn_Conta_Corrente)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txt_Conta_Corrente)
        Me.Controls.Add(Me.txt_DtLancamento)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txt_Nominal)
        Me.Controls.Add(Me.txt_OBS)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.lbl_Filial)
        Me.Controls.Add(Me.btn_Filial)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_Filial)
        Me.Controls.Add(Me.lbl_Entidade)
        Me.Controls.Add(Me.btn_Entidade)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_Entidade)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Cheques_Emitidos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Digitação de Cheques - Emitidos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
