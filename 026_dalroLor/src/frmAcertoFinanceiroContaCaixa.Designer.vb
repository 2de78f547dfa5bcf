<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcertoFinanceiroContaCaixa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcertoFinanceiroContaCaixa))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.pnlObservacoes = New System.Windows.Forms.Panel()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.pnlTabelaContabil = New System.Windows.Forms.Panel()
        Me.txt_TabelaContabil = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.btn_TabelaContabil = New System.Windows.Forms.Button()
        Me.lbl_TabelaContabil = New System.Windows.Forms.Label()
        Me.pnlValorCotacao = New System.Windows.Forms.Panel()
        Me.lbl_Info_Cotacao = New System.Windows.Forms.Label()
        Me.txt_VlCotacao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlFormaPagamento = New System.Windows.Forms.Panel()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.pnlValorRecebido = New System.Windows.Forms.Panel()
        Me.txt_VlRecebido = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlContaContabil = New System.Windows.Forms.Panel()
        Me.txt_Conta_CTB = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.lbl_Conta_CTB = New System.Windows.Forms.Label()
        Me.pnlHistoricoContabil = New System.Windows.Forms.Panel()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.pnlContaCorrente = New System.Windows.Forms.Panel()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.pnlMoeda = New System.Windows.Forms.Panel()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.pnlOperacao = New System.Windows.Forms.Panel()
        Me.txtOperacao = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnOperacao = New System.Windows.Forms.Button()
        Me.lblOperacao = New System.Windows.Forms.Label()
        Me.pnlCodigo = New System.Windows.Forms.Panel()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Menu.SuspendLayout()
        Me.pnlPrincipal.SuspendLayout()
        Me.pnlObservacoes.SuspendLayout()
        Me.pnlTabelaContabil.SuspendLayout()
        Me.pnlValorCotacao.SuspendLayout()
        Me.pnlFormaPagamento.SuspendLayout()
        Me.pnlValorRecebido.SuspendLayout()
        Me.pnlContaContabil.SuspendLayout()
        Me.pnlHistoricoContabil.SuspendLayout()
        Me.pnlContaCorrente.SuspendLayout()
        Me.pnlMoeda.SuspendLayout()
        Me.pnlOperacao.SuspendLayout()
        Me.pnlCodigo.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(734, 25)
        Me.bar_Menu.TabIndex = 250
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
        'pnlPrincipal
        '
        Me.pnlPrincipal.AutoSize = True
        Me.pnlPrincipal.Controls.Add(Me.pnlObservacoes)
        Me.pnlPrincipal.Controls.Add(Me.pnlTabelaContabil)
        Me.pnlPrincipal.Controls.Add(Me.pnlValorCotacao)
        Me.pnlPrincipal.Controls.Add(Me.pnlFormaPagamento)
        Me.pnlPrincipal.Controls.Add(Me.pnlValorRecebido)
        Me.pnlPrincipal.Controls.Add(Me.pnlContaContabil)
        Me.pnlPrincipal.Controls.Add(Me.pnlHistoricoContabil)
        Me.pnlPrincipal.Controls.Add(Me.pnlContaCorrente)
        Me.pnlPrincipal.Controls.Add(Me.pnlMoeda)
        Me.pnlPrincipal.Controls.Add(Me.pnlOperacao)
        Me.pnlPrincipal.Controls.Add(Me.pnlCodigo)
        Me.pnlPrincipal.Controls.Add(Me.stb_Usuarios)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 25)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Padding = New System.Windows.Forms.Padding(0, 0, 0, 8)
        Me.pnlPrincipal.Size = New System.Drawing.Size(734, 332)
        Me.pnlPrincipal.TabIndex = 251
        '
        'pnlObservacoes
        '
        Me.pnlObservacoes.Controls.Add(Me.txt_OBS)
        Me.pnlObservacoes.Controls.Add(Me.Label24)
        Me.pnlObservacoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlObservacoes.Location = New System.Drawing.Point(0, 275)
        Me.pnlObservacoes.Name = "pnlObservacoes"
        Me.pnlObservacoes.Size = New System.Drawing.Size(734, 49)
        Me.pnlObservacoes.TabIndex = 346
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(194, 2)
        Me.txt_OBS.MaxLength = 500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(531, 46)
        Me.txt_OBS.TabIndex = 334
        Me.txt_OBS.Tag = ""
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(108, 7)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 335
        Me.Label24.Tag = ""
        Me.Label24.Text = "Observações"
        '
        'pnlTabelaContabil
        '
        Me.pnlTabelaContabil.Controls.Add(Me.txt_TabelaContabil)
        Me.pnlTabelaContabil.Controls.Add(Me.Label34)
        Me.pnlTabelaContabil.Controls.Add(Me.btn_TabelaContabil)
        Me.pnlTabelaContabil.Controls.Add(Me.lbl_TabelaContabil)
        Me.pnlTabelaContabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTabelaContabil.Location = New System.Drawing.Point(0, 251)
        Me.pnlTabelaContabil.Name = "pnlTabelaContabil"
        Me.pnlTabelaContabil.Size = New System.Drawing.Size(734, 24)
        Me.pnlTabelaContabil.TabIndex = 351
        '
        'txt_TabelaContabil
        '
        Me.txt_TabelaContabil.Enabled = False
        Me.txt_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TabelaContabil.Location = New System.Drawing.Point(194, 2)
        Me.txt_TabelaContabil.Name = "txt_TabelaContabil"
        Me.txt_TabelaContabil.Size = New System.Drawing.Size(62, 21)
        Me.txt_TabelaContabil.TabIndex = 332
        Me.txt_TabelaContabil.Tag = ""
        Me.txt_TabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(97, 7)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(81, 13)
        Me.Label34.TabIndex = 334
        Me.Label34.Tag = ""
        Me.Label34.Text = "Tabela Contábil"
        '
        'btn_TabelaContabil
        '
        Me.btn_TabelaContabil.Enabled = False
        Me.btn_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaContabil.Location = New System.Drawing.Point(256, 1)
        Me.btn_TabelaContabil.Name = "btn_TabelaContabil"
        Me.btn_TabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaContabil.TabIndex = 333
        Me.btn_TabelaContabil.TabStop = False
        Me.btn_TabelaContabil.Tag = ""
        Me.btn_TabelaContabil.Text = "..."
        Me.btn_TabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaContabil.UseVisualStyleBackColor = True
        '
        'lbl_TabelaContabil
        '
        Me.lbl_TabelaContabil.AutoSize = True
        Me.lbl_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TabelaContabil.Location = New System.Drawing.Point(283, 6)
        Me.lbl_TabelaContabil.Name = "lbl_TabelaContabil"
        Me.lbl_TabelaContabil.Size = New System.Drawing.Size(104, 13)
        Me.lbl_TabelaContabil.TabIndex = 335
        Me.lbl_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.lbl_TabelaContabil.Text = "TABELACONTABIL"
        '
        'pnlValorCotacao
        '
        Me.pnlValorCotacao.Controls.Add(Me.lbl_Info_Cotacao)
        Me.pnlValorCotacao.Controls.Add(Me.txt_VlCotacao)
        Me.pnlValorCotacao.Controls.Add(Me.Label2)
        Me.pnlValorCotacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValorCotacao.Location = New System.Drawing.Point(0, 227)
        Me.pnlValorCotacao.Name = "pnlValorCotacao"
        Me.pnlValorCotacao.Size = New System.Drawing.Size(734, 24)
        Me.pnlValorCotacao.TabIndex = 345
        '
        'lbl_Info_Cotacao
        '
        Me.lbl_Info_Cotacao.AutoSize = True
        Me.lbl_Info_Cotacao.Location = New System.Drawing.Point(283, 5)
        Me.lbl_Info_Cotacao.Name = "lbl_Info_Cotacao"
        Me.lbl_Info_Cotacao.Size = New System.Drawing.Size(29, 13)
        Me.lbl_Info_Cotacao.TabIndex = 316
        Me.lbl_Info_Cotacao.Text = "0,00"
        Me.lbl_Info_Cotacao.Visible = False
        '
        'txt_VlCotacao
        '
        Me.txt_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCotacao.Location = New System.Drawing.Point(194, 2)
        Me.txt_VlCotacao.Name = "txt_VlCotacao"
        Me.txt_VlCotacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCotacao.TabIndex = 314
        Me.txt_VlCotacao.Tag = ""
        Me.txt_VlCotacao.Text = "0,00"
        Me.txt_VlCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(105, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 315
        Me.Label2.Tag = ""
        Me.Label2.Text = "Valor Cotação"
        '
        'pnlFormaPagamento
        '
        Me.pnlFormaPagamento.Controls.Add(Me.txt_FrPagto)
        Me.pnlFormaPagamento.Controls.Add(Me.lbl_FrPagto)
        Me.pnlFormaPagamento.Controls.Add(Me.btn_FrPagto)
        Me.pnlFormaPagamento.Controls.Add(Me.Label23)
        Me.pnlFormaPagamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFormaPagamento.Location = New System.Drawing.Point(0, 203)
        Me.pnlFormaPagamento.Name = "pnlFormaPagamento"
        Me.pnlFormaPagamento.Size = New System.Drawing.Size(734, 24)
        Me.pnlFormaPagamento.TabIndex = 340
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(194, 2)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(62, 21)
        Me.txt_FrPagto.TabIndex = 302
        Me.txt_FrPagto.Tag = ""
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(283, 6)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 305
        Me.lbl_FrPagto.Tag = ""
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(256, 1)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 303
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Tag = ""
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(85, 6)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(94, 13)
        Me.Label23.TabIndex = 304
        Me.Label23.Tag = ""
        Me.Label23.Text = "Forma Pagamento"
        '
        'pnlValorRecebido
        '
        Me.pnlValorRecebido.Controls.Add(Me.txt_VlRecebido)
        Me.pnlValorRecebido.Controls.Add(Me.Label12)
        Me.pnlValorRecebido.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValorRecebido.Location = New System.Drawing.Point(0, 179)
        Me.pnlValorRecebido.Name = "pnlValorRecebido"
        Me.pnlValorRecebido.Size = New System.Drawing.Size(734, 24)
        Me.pnlValorRecebido.TabIndex = 339
        '
        'txt_VlRecebido
        '
        Me.txt_VlRecebido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlRecebido.Location = New System.Drawing.Point(194, 2)
        Me.txt_VlRecebido.Name = "txt_VlRecebido"
        Me.txt_VlRecebido.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlRecebido.TabIndex = 295
        Me.txt_VlRecebido.Text = "0,00"
        Me.txt_VlRecebido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(70, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(109, 13)
        Me.Label12.TabIndex = 296
        Me.Label12.Text = "Valor Lançamento"
        '
        'pnlContaContabil
        '
        Me.pnlContaContabil.Controls.Add(Me.txt_Conta_CTB)
        Me.pnlContaContabil.Controls.Add(Me.Label30)
        Me.pnlContaContabil.Controls.Add(Me.lbl_Conta_CTB)
        Me.pnlContaContabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContaContabil.Location = New System.Drawing.Point(0, 155)
        Me.pnlContaContabil.Name = "pnlContaContabil"
        Me.pnlContaContabil.Size = New System.Drawing.Size(734, 24)
        Me.pnlContaContabil.TabIndex = 338
        '
        'txt_Conta_CTB
        '
        Me.txt_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB.Location = New System.Drawing.Point(194, 2)
        Me.txt_Conta_CTB.Name = "txt_Conta_CTB"
        Me.txt_Conta_CTB.Size = New System.Drawing.Size(87, 21)
        Me.txt_Conta_CTB.TabIndex = 281
        Me.txt_Conta_CTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(90, 6)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(89, 13)
        Me.Label30.TabIndex = 283
        Me.Label30.Text = "Conta Contábil"
        '
        'lbl_Conta_CTB
        '
        Me.lbl_Conta_CTB.AutoSize = True
        Me.lbl_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB.Location = New System.Drawing.Point(283, 6)
        Me.lbl_Conta_CTB.Name = "lbl_Conta_CTB"
        Me.lbl_Conta_CTB.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB.TabIndex = 284
        Me.lbl_Conta_CTB.Text = "CONTA CONTABIL"
        '
        'pnlHistoricoContabil
        '
        Me.pnlHistoricoContabil.Controls.Add(Me.txt_Historico)
        Me.pnlHistoricoContabil.Controls.Add(Me.Label5)
        Me.pnlHistoricoContabil.Controls.Add(Me.lbl_Historico)
        Me.pnlHistoricoContabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHistoricoContabil.Location = New System.Drawing.Point(0, 131)
        Me.pnlHistoricoContabil.Name = "pnlHistoricoContabil"
        Me.pnlHistoricoContabil.Size = New System.Drawing.Size(734, 24)
        Me.pnlHistoricoContabil.TabIndex = 337
        '
        'txt_Historico
        '
        Me.txt_Historico.Enabled = False
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(194, 2)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(87, 21)
        Me.txt_Historico.TabIndex = 293
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(73, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(106, 13)
        Me.Label5.TabIndex = 295
        Me.Label5.Text = "Histórico Contábil"
        '
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(283, 6)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 296
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'pnlContaCorrente
        '
        Me.pnlContaCorrente.Controls.Add(Me.txt_Conta_Corrente)
        Me.pnlContaCorrente.Controls.Add(Me.Label9)
        Me.pnlContaCorrente.Controls.Add(Me.lbl_Conta_Corrente)
        Me.pnlContaCorrente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContaCorrente.Location = New System.Drawing.Point(0, 107)
        Me.pnlContaCorrente.Name = "pnlContaCorrente"
        Me.pnlContaCorrente.Size = New System.Drawing.Size(734, 24)
        Me.pnlContaCorrente.TabIndex = 336
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Enabled = False
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(194, 2)
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(87, 21)
        Me.txt_Conta_Corrente.TabIndex = 289
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(86, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 13)
        Me.Label9.TabIndex = 291
        Me.Label9.Text = "Conta Corrente"
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(283, 6)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 292
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'pnlMoeda
        '
        Me.pnlMoeda.Controls.Add(Me.txt_Moeda)
        Me.pnlMoeda.Controls.Add(Me.Label20)
        Me.pnlMoeda.Controls.Add(Me.lbl_Moeda)
        Me.pnlMoeda.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMoeda.Location = New System.Drawing.Point(0, 83)
        Me.pnlMoeda.Name = "pnlMoeda"
        Me.pnlMoeda.Size = New System.Drawing.Size(734, 24)
        Me.pnlMoeda.TabIndex = 335
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Enabled = False
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(194, 2)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.txt_Moeda.TabIndex = 285
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(134, 6)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(45, 13)
        Me.Label20.TabIndex = 287
        Me.Label20.Text = "Moeda"
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(283, 6)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 288
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'pnlOperacao
        '
        Me.pnlOperacao.Controls.Add(Me.txtOperacao)
        Me.pnlOperacao.Controls.Add(Me.Label7)
        Me.pnlOperacao.Controls.Add(Me.btnOperacao)
        Me.pnlOperacao.Controls.Add(Me.lblOperacao)
        Me.pnlOperacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOperacao.Location = New System.Drawing.Point(0, 59)
        Me.pnlOperacao.Name = "pnlOperacao"
        Me.pnlOperacao.Size = New System.Drawing.Size(734, 24)
        Me.pnlOperacao.TabIndex = 352
        '
        'txtOperacao
        '
        Me.txtOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOperacao.Location = New System.Drawing.Point(194, 2)
        Me.txtOperacao.Name = "txtOperacao"
        Me.txtOperacao.Size = New System.Drawing.Size(62, 21)
        Me.txtOperacao.TabIndex = 96
        Me.txtOperacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(118, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 98
        Me.Label7.Text = "Operação"
        '
        'btnOperacao
        '
        Me.btnOperacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOperacao.Location = New System.Drawing.Point(256, 1)
        Me.btnOperacao.Name = "btnOperacao"
        Me.btnOperacao.Size = New System.Drawing.Size(25, 23)
        Me.btnOperacao.TabIndex = 97
        Me.btnOperacao.TabStop = False
        Me.btnOperacao.Text = "..."
        Me.btnOperacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOperacao.UseVisualStyleBackColor = True
        '
        'lblOperacao
        '
        Me.lblOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperacao.Location = New System.Drawing.Point(284, 7)
        Me.lblOperacao.Name = "lblOperacao"
        Me.lblOperacao.Size = New System.Drawing.Size(160, 13)
        Me.lblOperacao.TabIndex = 99
        Me.lblOperacao.Text = "OPERAÇÃO"
        '
        'pnlCodigo
        '
        Me.pnlCodigo.Controls.Add(Me.txt_Codigo)
        Me.pnlCodigo.Controls.Add(Me.lbl_Cod)
        Me.pnlCodigo.Controls.Add(Me.Label1)
        Me.pnlCodigo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCodigo.Location = New System.Drawing.Point(0, 22)
        Me.pnlCodigo.Name = "pnlCodigo"
        Me.pnlCodigo.Size = New System.Drawing.Size(734, 37)
        Me.pnlCodigo.TabIndex = 334
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(194, 15)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(62, 21)
        Me.txt_Codigo.TabIndex = 256
        Me.txt_Codigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(259, 19)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 257
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(134, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 258
        Me.Label1.Text = "Código"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(734, 22)
        Me.stb_Usuarios.TabIndex = 252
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
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 13)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'frmAcertoFinanceiroContaCaixa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(734, 358)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAcertoFinanceiroContaCaixa"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Caixa/Conta Corrente"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnlPrincipal.ResumeLayout(False)
        Me.pnlPrincipal.PerformLayout()
        Me.pnlObservacoes.ResumeLayout(False)
        Me.pnlObservacoes.PerformLayout()
        Me.pnlTabelaContabil.ResumeLayout(False)
        Me.pnlTabelaContabil.PerformLayout()
        Me.pnlValorCotacao.ResumeLayout(False)
        Me.pnlValorCotacao.PerformLayout()
        Me.pnlFormaPagamento.ResumeLayout(False)
        Me.pnlFormaPagamento.PerformLayout()
        Me.pnlValorRecebido.ResumeLayout(False)
        Me.pnlValorRecebido.PerformLayout()
        Me.pnlContaContabil.ResumeLayout(False)
        Me.pnlContaContabil.PerformLayout()
        Me.pnlHistoricoContabil.ResumeLayout(False)
        Me.pnlHistoricoContabil.PerformLayout()
        Me.pnlContaCorrente.ResumeLayout(False)
        Me.pnlContaCorrente.PerformLayout()
        Me.pnlMoeda.ResumeLayout(False)
        Me.pnlMoeda.PerformLayout()
        Me.pnlOperacao.ResumeLayout(False)
        Me.pnlOperacao.PerformLayout()
        Me.pnlCodigo.ResumeLayout(False)
        Me.pnlCodigo.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlPrincipal As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents pnlMoeda As System.Windows.Forms.Panel
    Friend WithEvents pnlCodigo As System.Windows.Forms.Panel
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlContaCorrente As System.Windows.Forms.Panel
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents pnlObservacoes As System.Windows.Forms.Panel
    Friend WithEvents pnlValorCotacao As System.Windows.Forms.Panel
    Friend WithEvents lbl_Info_Cotacao As System.Windows.Forms.Label
    Friend WithEvents txt_VlCotacao As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlFormaPagamento As System.Windows.Forms.Panel
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents pnlValorRecebido As System.Windows.Forms.Panel
    Friend WithEvents txt_VlRecebido As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents pnlContaContabil As System.Windows.Forms.Panel
    Friend WithEvents txt_Conta_CTB As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lbl_Conta_CTB As System.Windows.Forms.Label
    Friend WithEvents pnlHistoricoContabil As System.Windows.Forms.Panel
    Friend WithEvents txt_Historico As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_Historico As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents pnlTabelaContabil As System.Windows.Forms.Panel
    Friend WithEvents txt_TabelaContabil As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents btn_TabelaContabil As System.Windows.Forms.Button
    Friend WithEvents lbl_TabelaContabil As System.Windows.Forms.Label
    Friend WithEvents pnlOperacao As Panel
    Friend WithEvents txtOperacao As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btnOperacao As Button
    Friend WithEvents lblOperacao As Label
End Class
