Partial Class frm_Financeiro_Cheques_Recebidos
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Cheques_Recebidos))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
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
        Me.txt_Emissor = New System.Windows.Forms.TextBox()
        Me.txt_DtLancamento = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Documento = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_VlCheque = New System.Windows.Forms.TextBox()
        Me.txt_DtBomPara = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbl_ValorExtenso = New System.Windows.Forms.Label()
        Me.lbl_Bacen = New System.Windows.Forms.Label()
        Me.btn_Bacen = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Bacen = New System.Windows.Forms.TextBox()
        Me.lbl_Praca = New System.Windows.Forms.Label()
        Me.btn_Praca = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Praca = New System.Windows.Forms.TextBox()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_NFVenda = New System.Windows.Forms.Label()
        Me.btn_NFVenda = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_NFVenda = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Baixado = New System.Windows.Forms.ComboBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.txt_DtBaixa = New System.Windows.Forms.TextBox()
        Me.lab_DtBaixa = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Movimenta_Credito = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_NrConta_DV = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_NrConta = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_NrAgencia_DV = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_NrAgencia = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente_Transferencia = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Transferencia = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Transferencia = New System.Windows.Forms.TextBox()
        Me.txt_NrCNPJ = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_Nota_Fiscal = New System.Windows.Forms.TextBox()
        Me.lbl_Cheque_Vinculado_Baixa = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Copiar, Me.btn_Historico_Alteracoes, Me.btn_Detalhamento})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(888, 25)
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
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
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
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Copiar
        '
        Me.btn_Copiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), System.Drawing.Image)
        Me.btn_Copiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Copiar.Name = "btn_Copiar"
        Me.btn_Copiar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Copiar.ToolTipText = "Copiar Registro Atual"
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
        Me.Label1.Location = New System.Drawing.Point(110, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(257, 80)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 28
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(230, 75)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 4
        Me.btn_Entidade.TabStop = False
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(33, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(122, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Cliente / Fornecedor"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(170, 76)
        Me.txt_Entidade.MaxLength = 6
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 3
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(257, 104)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 34
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(230, 99)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 6
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(123, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(170, 100)
        Me.txt_Filial.MaxLength = 6
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 5
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(48, 272)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(107, 13)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "Data Lançamento"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(85, 556)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Tag = "tag_obs"
        Me.Label2.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(170, 556)
        Me.txt_OBS.MaxLength = 1000
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(677, 54)
        Me.txt_OBS.TabIndex = 33
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(57, 440)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 13)
        Me.Label10.TabIndex = 81
        Me.Label10.Tag = "tag_emissor"
        Me.Label10.Text = "Emissor do Cheque"
        '
        'txt_Emissor
        '
        Me.txt_Emissor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Emissor.Location = New System.Drawing.Point(170, 436)
        Me.txt_Emissor.Name = "txt_Emissor"
        Me.txt_Emissor.Size = New System.Drawing.Size(677, 21)
        Me.txt_Emissor.TabIndex = 28
        Me.txt_Emissor.Tag = "tag_emissor"
        '
        'txt_DtLancamento
        '
        Me.txt_DtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtLancamento.Location = New System.Drawing.Point(170, 268)
        Me.txt_DtLancamento.MaxLength = 10
        Me.txt_DtLancamento.Name = "txt_DtLancamento"
        Me.txt_DtLancamento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtLancamento.TabIndex = 19
        Me.txt_DtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(59, 344)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 13)
        Me.Label13.TabIndex = 120
        Me.Label13.Text = "Número Cheque"
        '
        'txt_Documento
        '
        Me.txt_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Documento.Location = New System.Drawing.Point(170, 340)
        Me.txt_Documento.MaxLength = 10
        Me.txt_Documento.Name = "txt_Documento"
        Me.txt_Documento.Size = New System.Drawing.Size(86, 21)
        Me.txt_Documento.TabIndex = 22
        Me.txt_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(74, 320)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 13)
        Me.Label12.TabIndex = 124
        Me.Label12.Text = "Valor Cheque"
        '
        'txt_VlCheque
        '
        Me.txt_VlCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCheque.Location = New System.Drawing.Point(170, 316)
        Me.txt_VlCheque.Name = "txt_VlCheque"
        Me.txt_VlCheque.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCheque.TabIndex = 21
        Me.txt_VlCheque.Text = "0,00"
        Me.txt_VlCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DtBomPara
        '
        Me.txt_DtBomPara.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtBomPara.Location = New System.Drawing.Point(170, 292)
        Me.txt_DtBomPara.Name = "txt_DtBomPara"
        Me.txt_DtBomPara.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtBomPara.TabIndex = 20
        Me.txt_DtBomPara.Tag = "tag_dtbom_para"
        Me.txt_DtBomPara.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(77, 296)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 13)
        Me.Label15.TabIndex = 126
        Me.Label15.Tag = "tag_dtbom_para"
        Me.Label15.Text = "Data Bom Para"
        '
        'lbl_ValorExtenso
        '
        Me.lbl_ValorExtenso.AutoSize = True
        Me.lbl_ValorExtenso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ValorExtenso.Location = New System.Drawing.Point(262, 319)
        Me.lbl_ValorExtenso.Name = "lbl_ValorExtenso"
        Me.lbl_ValorExtenso.Size = New System.Drawing.Size(105, 13)
        Me.lbl_ValorExtenso.TabIndex = 23
        Me.lbl_ValorExtenso.Text = "Valor em Extenso"
        '
        'lbl_Bacen
        '
        Me.lbl_Bacen.AutoSize = True
        Me.lbl_Bacen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Bacen.Location = New System.Drawing.Point(257, 152)
        Me.lbl_Bacen.Name = "lbl_Bacen"
        Me.lbl_Bacen.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Bacen.TabIndex = 133
        Me.lbl_Bacen.Text = "BACEN"
        '
        'btn_Bacen
        '
        Me.btn_Bacen.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Bacen.Location = New System.Drawing.Point(230, 147)
        Me.btn_Bacen.Name = "btn_Bacen"
        Me.btn_Bacen.Size = New System.Drawing.Size(25, 23)
        Me.btn_Bacen.TabIndex = 10
        Me.btn_Bacen.TabStop = False
        Me.btn_Bacen.Text = "..."
        Me.btn_Bacen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Bacen.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(114, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 132
        Me.Label6.Text = "Bacen"
        '
        'txt_Bacen
        '
        Me.txt_Bacen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Bacen.Location = New System.Drawing.Point(170, 148)
        Me.txt_Bacen.Name = "txt_Bacen"
        Me.txt_Bacen.Size = New System.Drawing.Size(60, 21)
        Me.txt_Bacen.TabIndex = 9
        Me.txt_Bacen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Praca
        '
        Me.lbl_Praca.AutoSize = True
        Me.lbl_Praca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Praca.Location = New System.Drawing.Point(257, 176)
        Me.lbl_Praca.Name = "lbl_Praca"
        Me.lbl_Praca.Size = New System.Drawing.Size(45, 13)
        Me.lbl_Praca.TabIndex = 137
        Me.lbl_Praca.Text = "PRACA"
        '
        'btn_Praca
        '
        Me.btn_Praca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Praca.Location = New System.Drawing.Point(230, 171)
        Me.btn_Praca.Name = "btn_Praca"
        Me.btn_Praca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Praca.TabIndex = 12
        Me.btn_Praca.TabStop = False
        Me.btn_Praca.Tag = "tag_Praca"
        Me.btn_Praca.Text = "..."
        Me.btn_Praca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Praca.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(121, 176)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 13)
        Me.Label16.TabIndex = 136
        Me.Label16.Tag = "tag_Praca"
        Me.Label16.Text = "Praça"
        '
        'txt_Praca
        '
        Me.txt_Praca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Praca.Location = New System.Drawing.Point(170, 172)
        Me.txt_Praca.Name = "txt_Praca"
        Me.txt_Praca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Praca.TabIndex = 11
        Me.txt_Praca.Tag = "tag_Praca"
        Me.txt_Praca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(257, 200)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 141
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(230, 195)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 14
        Me.btn_Vendedor.TabStop = False
        Me.btn_Vendedor.Tag = "tag_vendedor"
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(102, 200)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(53, 13)
        Me.Label44.TabIndex = 140
        Me.Label44.Tag = "tag_vendedor"
        Me.Label44.Text = "Vendedor"
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(170, 196)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 13
        Me.txt_Vendedor.Tag = "tag_vendedor"
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(888, 22)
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
        'lbl_NFVenda
        '
        Me.lbl_NFVenda.AutoSize = True
        Me.lbl_NFVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NFVenda.Location = New System.Drawing.Point(257, 224)
        Me.lbl_NFVenda.Name = "lbl_NFVenda"
        Me.lbl_NFVenda.Size = New System.Drawing.Size(135, 13)
        Me.lbl_NFVenda.TabIndex = 222
        Me.lbl_NFVenda.Text = "NOTA FISCAL DE VENDA"
        '
        'btn_NFVenda
        '
        Me.btn_NFVenda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NFVenda.Location = New System.Drawing.Point(230, 219)
        Me.btn_NFVenda.Name = "btn_NFVenda"
        Me.btn_NFVenda.Size = New System.Drawing.Size(25, 23)
        Me.btn_NFVenda.TabIndex = 16
        Me.btn_NFVenda.Tag = "tag_NFVenda"
        Me.btn_NFVenda.Text = "..."
        Me.btn_NFVenda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_NFVenda.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(48, 224)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 13)
        Me.Label8.TabIndex = 221
        Me.Label8.Tag = "tag_NFVenda"
        Me.Label8.Text = "Nota Fiscal de Venda"
        '
        'txt_NFVenda
        '
        Me.txt_NFVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NFVenda.Location = New System.Drawing.Point(170, 220)
        Me.txt_NFVenda.MaxLength = 6
        Me.txt_NFVenda.Name = "txt_NFVenda"
        Me.txt_NFVenda.Size = New System.Drawing.Size(60, 21)
        Me.txt_NFVenda.TabIndex = 15
        Me.txt_NFVenda.Tag = "tag_NFVenda"
        Me.txt_NFVenda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(110, 512)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 224
        Me.Label4.Text = "Baixado"
        '
        'cmb_Baixado
        '
        Me.cmb_Baixado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Baixado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Baixado.FormattingEnabled = True
        Me.cmb_Baixado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Baixado.Location = New System.Drawing.Point(170, 508)
        Me.cmb_Baixado.Name = "cmb_Baixado"
        Me.cmb_Baixado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Baixado.TabIndex = 31
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(257, 248)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 228
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(230, 243)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 18
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(102, 248)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 227
        Me.Label17.Text = "Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(170, 244)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 17
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(170, 52)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 2
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(236, 56)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 3
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'txt_DtBaixa
        '
        Me.txt_DtBaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtBaixa.Location = New System.Drawing.Point(170, 532)
        Me.txt_DtBaixa.Name = "txt_DtBaixa"
        Me.txt_DtBaixa.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtBaixa.TabIndex = 32
        Me.txt_DtBaixa.Tag = "tag_dtbom_para"
        Me.txt_DtBaixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtBaixa
        '
        Me.lab_DtBaixa.AutoSize = True
        Me.lab_DtBaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtBaixa.Location = New System.Drawing.Point(96, 536)
        Me.lab_DtBaixa.Name = "lab_DtBaixa"
        Me.lab_DtBaixa.Size = New System.Drawing.Size(59, 13)
        Me.lab_DtBaixa.TabIndex = 230
        Me.lab_DtBaixa.Tag = "tag_dtbom_para"
        Me.lab_DtBaixa.Text = "Data Baixa"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(28, 488)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(127, 13)
        Me.Label5.TabIndex = 232
        Me.Label5.Text = "Movimenta Limite Crédito"
        '
        'cmb_Movimenta_Credito
        '
        Me.cmb_Movimenta_Credito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Movimenta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Movimenta_Credito.FormattingEnabled = True
        Me.cmb_Movimenta_Credito.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Movimenta_Credito.Location = New System.Drawing.Point(170, 484)
        Me.cmb_Movimenta_Credito.Name = "cmb_Movimenta_Credito"
        Me.cmb_Movimenta_Credito.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Movimenta_Credito.TabIndex = 30
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(260, 416)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(20, 13)
        Me.Label25.TabIndex = 29
        Me.Label25.Tag = "tag_nrconta_dv"
        Me.Label25.Text = "DV"
        '
        'txt_NrConta_DV
        '
        Me.txt_NrConta_DV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrConta_DV.Location = New System.Drawing.Point(284, 412)
        Me.txt_NrConta_DV.MaxLength = 1
        Me.txt_NrConta_DV.Name = "txt_NrConta_DV"
        Me.txt_NrConta_DV.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrConta_DV.TabIndex = 27
        Me.txt_NrConta_DV.Tag = "tag_nrconta_dv"
        Me.txt_NrConta_DV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(101, 416)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(54, 13)
        Me.Label24.TabIndex = 239
        Me.Label24.Tag = "tag_nrconta_dv"
        Me.Label24.Text = "Nr. Conta"
        '
        'txt_NrConta
        '
        Me.txt_NrConta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrConta.Location = New System.Drawing.Point(170, 412)
        Me.txt_NrConta.MaxLength = 10
        Me.txt_NrConta.Name = "txt_NrConta"
        Me.txt_NrConta.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrConta.TabIndex = 26
        Me.txt_NrConta.Tag = "tag_nrconta_dv"
        Me.txt_NrConta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(260, 392)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(20, 13)
        Me.Label23.TabIndex = 26
        Me.Label23.Tag = "tag_nragencia_dv"
        Me.Label23.Text = "DV"
        '
        'txt_NrAgencia_DV
        '
        Me.txt_NrAgencia_DV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAgencia_DV.Location = New System.Drawing.Point(284, 388)
        Me.txt_NrAgencia_DV.MaxLength = 1
        Me.txt_NrAgencia_DV.Name = "txt_NrAgencia_DV"
        Me.txt_NrAgencia_DV.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrAgencia_DV.TabIndex = 25
        Me.txt_NrAgencia_DV.Tag = "tag_nragencia_dv"
        Me.txt_NrAgencia_DV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(110, 392)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(45, 13)
        Me.Label22.TabIndex = 237
        Me.Label22.Tag = "tag_nragencia_dv"
        Me.Label22.Text = "Agência"
        '
        'txt_NrAgencia
        '
        Me.txt_NrAgencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAgencia.Location = New System.Drawing.Point(170, 388)
        Me.txt_NrAgencia.MaxLength = 4
        Me.txt_NrAgencia.Name = "txt_NrAgencia"
        Me.txt_NrAgencia.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAgencia.TabIndex = 24
        Me.txt_NrAgencia.Tag = "tag_nragencia_dv"
        Me.txt_NrAgencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente_Transferencia
        '
        Me.lbl_Conta_Corrente_Transferencia.AutoSize = True
        Me.lbl_Conta_Corrente_Transferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Transferencia.Location = New System.Drawing.Point(257, 128)
        Me.lbl_Conta_Corrente_Transferencia.Name = "lbl_Conta_Corrente_Transferencia"
        Me.lbl_Conta_Corrente_Transferencia.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente_Transferencia.TabIndex = 243
        Me.lbl_Conta_Corrente_Transferencia.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente_Transferencia
        '
        Me.btn_Conta_Corrente_Transferencia.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Transferencia.Location = New System.Drawing.Point(230, 123)
        Me.btn_Conta_Corrente_Transferencia.Name = "btn_Conta_Corrente_Transferencia"
        Me.btn_Conta_Corrente_Transferencia.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Transferencia.TabIndex = 8
        Me.btn_Conta_Corrente_Transferencia.Text = "..."
        Me.btn_Conta_Corrente_Transferencia.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Transferencia.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(4, 128)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(151, 13)
        Me.Label11.TabIndex = 242
        Me.Label11.Text = "Conta Corrente Transferência"
        '
        'txt_Conta_Corrente_Transferencia
        '
        Me.txt_Conta_Corrente_Transferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Transferencia.Location = New System.Drawing.Point(170, 124)
        Me.txt_Conta_Corrente_Transferencia.MaxLength = 6
        Me.txt_Conta_Corrente_Transferencia.Name = "txt_Conta_Corrente_Transferencia"
        Me.txt_Conta_Corrente_Transferencia.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Transferencia.TabIndex = 7
        Me.txt_Conta_Corrente_Transferencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrCNPJ
        '
        Me.txt_NrCNPJ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_NrCNPJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCNPJ.Location = New System.Drawing.Point(170, 460)
        Me.txt_NrCNPJ.MaxLength = 14
        Me.txt_NrCNPJ.Name = "txt_NrCNPJ"
        Me.txt_NrCNPJ.Size = New System.Drawing.Size(116, 21)
        Me.txt_NrCNPJ.TabIndex = 29
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label9.Location = New System.Drawing.Point(61, 463)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 13)
        Me.Label9.TabIndex = 245
        Me.Label9.Text = "CNPJ/CPF Emissor"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label18.Location = New System.Drawing.Point(56, 368)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(99, 13)
        Me.Label18.TabIndex = 247
        Me.Label18.Tag = "tag_Nota_Fiscal"
        Me.Label18.Text = "Número Nota Fiscal"
        '
        'txt_Nota_Fiscal
        '
        Me.txt_Nota_Fiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nota_Fiscal.Location = New System.Drawing.Point(170, 364)
        Me.txt_Nota_Fiscal.MaxLength = 10
        Me.txt_Nota_Fiscal.Name = "txt_Nota_Fiscal"
        Me.txt_Nota_Fiscal.Size = New System.Drawing.Size(86, 21)
        Me.txt_Nota_Fiscal.TabIndex = 23
        Me.txt_Nota_Fiscal.Tag = "tag_Nota_Fiscal"
        Me.txt_Nota_Fiscal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_Cheque_Vinculado_Baixa
        '
        Me.lbl_Cheque_Vinculado_Baixa.AutoSize = True
        Me.lbl_Cheque_Vinculado_Baixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cheque_Vinculado_Baixa.Location = New System.Drawing.Point(262, 344)
        Me.lbl_Cheque_Vinculado_Baixa.Name = "lbl_Cheque_Vinculado_Baixa"
        Me.lbl_Cheque_Vinculado_Baixa.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Cheque_Vinculado_Baixa.TabIndex = 248
        '
        'frm_Financeiro_Cheques_Recebidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(888, 627)
        Me.Controls.Add(Me.lbl_Cheque_Vinculado_Baixa)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txt_Nota_Fiscal)
        Me.Controls.Add(Me.txt_NrCNPJ)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lbl_Conta_Corrente_Transferencia)
        Me.Controls.Add(Me.btn_Conta_Corrente_Transferencia)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txt_Conta_Corrente_Transferencia)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txt_NrConta_DV)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txt_NrConta)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txt_NrAgencia_DV)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txt_NrAgencia)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_Movimenta_Credito)
        Me.Controls.Add(Me.txt_DtBaixa)
        Me.Controls.Add(Me.lab_DtBaixa)
        Me.Controls.Add(Me.txt_Codigo)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.lbl_Carteira)
        Me.Controls.Add(Me.btn_Carteira)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txt_Carteira)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmb_Baixado)
        Me.Controls.Add(Me.lbl_NFVenda)
        Me.Controls.Add(Me.btn_NFVenda)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txt_NFVenda)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.lbl_Vendedor)
        Me.Controls.Add(Me.btn_Vendedor)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.txt_Vendedor)
        Me.Controls.Add(Me.lbl_Praca)
        Me.Controls.Add(Me.btn_Praca)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txt_Praca)
        Me.Controls.Add(Me.lbl_Bacen)
        Me.Controls.Add(Me.btn_Bacen)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_Bacen)
        Me.Controls.Add(Me.lbl_ValorExtenso)
        Me.Controls.Add(Me.txt_DtBomPara)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txt_VlCheque)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txt_Documento)
        Me.Controls.Add(Me.txt_DtLancamento)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txt_Emissor)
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
        Me.Name = "frm_Financeiro_Cheques_Recebidos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Digitação de Cheques Recebidos - Terceiros"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
