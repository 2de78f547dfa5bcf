<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDadosAssinante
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDadosAssinante))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDataCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsuarioCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblDataAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsuarioAtualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.gbPrincipal = New System.Windows.Forms.GroupBox()
        Me.cmb_Tipo_Utilizacao = New System.Windows.Forms.ComboBox()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.cmbUf = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lab_Categoria_Estabelecimento = New System.Windows.Forms.Label()
        Me.txtCodigoAssinante = New System.Windows.Forms.TextBox()
        Me.txtNumeroTerminalAdicional = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtDataFimContrato = New System.Windows.Forms.TextBox()
        Me.txtNumeroContrato = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.txtDataInicioContrato = New System.Windows.Forms.TextBox()
        Me.txtNumeroTerminal = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.lblCodigoEntidade = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.gbPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnSalvar, Me.btnExcluir, Me.separador1, Me.btnInformacao, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 22)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(754, 25)
        Me.bar_Menu.TabIndex = 257
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Enabled = False
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        Me.btnNovo.ToolTipText = "Gerar novo registro"
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditar.Enabled = False
        Me.btnEditar.Image = CType(resources.GetObject("btnEditar.Image"), System.Drawing.Image)
        Me.btnEditar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(23, 22)
        Me.btnEditar.ToolTipText = "Editar registro"
        '
        'btnSalvar
        '
        Me.btnSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSalvar.Image = CType(resources.GetObject("btnSalvar.Image"), System.Drawing.Image)
        Me.btnSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(23, 22)
        Me.btnSalvar.ToolTipText = "Salvar registro"
        '
        'btnExcluir
        '
        Me.btnExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExcluir.Enabled = False
        Me.btnExcluir.Image = CType(resources.GetObject("btnExcluir.Image"), System.Drawing.Image)
        Me.btnExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(23, 22)
        Me.btnExcluir.ToolTipText = "Excluir registro"
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        Me.btnInformacao.ToolTipText = "Informações da tela e tabela"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.ToolTipText = "Fechar a tela"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.lblDataCadastro, Me.ToolStripStatusLabel3, Me.lblUsuarioCadastro, Me.ToolStripStatusLabel5, Me.lblDataAtualizacao, Me.ToolStripStatusLabel7, Me.lblUsuarioAtualizou})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(754, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(93, 17)
        Me.ToolStripStatusLabel1.Text = "Cadastrado em: "
        '
        'lblDataCadastro
        '
        Me.lblDataCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblDataCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lblDataCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataCadastro.Name = "lblDataCadastro"
        Me.lblDataCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lblDataCadastro.Text = "99/99/9999 00:00:00"
        Me.lblDataCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(31, 17)
        Me.ToolStripStatusLabel3.Text = " por "
        '
        'lblUsuarioCadastro
        '
        Me.lblUsuarioCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuarioCadastro.Name = "lblUsuarioCadastro"
        Me.lblUsuarioCadastro.Size = New System.Drawing.Size(111, 17)
        Me.lblUsuarioCadastro.Text = "Usuário Cadastrou"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(92, 17)
        Me.ToolStripStatusLabel5.Text = " Atualizado em: "
        '
        'lblDataAtualizacao
        '
        Me.lblDataAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataAtualizacao.Name = "lblDataAtualizacao"
        Me.lblDataAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lblDataAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(31, 17)
        Me.ToolStripStatusLabel7.Text = " por "
        '
        'lblUsuarioAtualizou
        '
        Me.lblUsuarioAtualizou.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuarioAtualizou.Name = "lblUsuarioAtualizou"
        Me.lblUsuarioAtualizou.Size = New System.Drawing.Size(106, 17)
        Me.lblUsuarioAtualizou.Text = "Usuário Atualizou"
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 308)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(754, 22)
        Me.StatusStrip2.TabIndex = 270
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbPrincipal
        '
        Me.gbPrincipal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbPrincipal.Controls.Add(Me.cmb_Tipo_Utilizacao)
        Me.gbPrincipal.Controls.Add(Me.Label117)
        Me.gbPrincipal.Controls.Add(Me.cmbUf)
        Me.gbPrincipal.Controls.Add(Me.Label2)
        Me.gbPrincipal.Controls.Add(Me.Label1)
        Me.gbPrincipal.Controls.Add(Me.lab_Categoria_Estabelecimento)
        Me.gbPrincipal.Controls.Add(Me.txtCodigoAssinante)
        Me.gbPrincipal.Controls.Add(Me.txtNumeroTerminalAdicional)
        Me.gbPrincipal.Controls.Add(Me.Label62)
        Me.gbPrincipal.Controls.Add(Me.txtDataFimContrato)
        Me.gbPrincipal.Controls.Add(Me.txtNumeroContrato)
        Me.gbPrincipal.Controls.Add(Me.Label75)
        Me.gbPrincipal.Controls.Add(Me.Label71)
        Me.gbPrincipal.Controls.Add(Me.Label72)
        Me.gbPrincipal.Controls.Add(Me.txtDataInicioContrato)
        Me.gbPrincipal.Controls.Add(Me.txtNumeroTerminal)
        Me.gbPrincipal.Location = New System.Drawing.Point(12, 82)
        Me.gbPrincipal.Name = "gbPrincipal"
        Me.gbPrincipal.Size = New System.Drawing.Size(730, 223)
        Me.gbPrincipal.TabIndex = 271
        Me.gbPrincipal.TabStop = False
        Me.gbPrincipal.Text = " Dados de Assinante"
        '
        'cmb_Tipo_Utilizacao
        '
        Me.cmb_Tipo_Utilizacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Utilizacao.FormattingEnabled = True
        Me.cmb_Tipo_Utilizacao.Items.AddRange(New Object() {"", "1 - Telefonia", "2 - Comunicação de dados", "3 - TV por Assinatura", "4 - Provimento de acesso à Internet", "5 - Multimídia", "6 - Outros"})
        Me.cmb_Tipo_Utilizacao.Location = New System.Drawing.Point(200, 196)
        Me.cmb_Tipo_Utilizacao.Name = "cmb_Tipo_Utilizacao"
        Me.cmb_Tipo_Utilizacao.Size = New System.Drawing.Size(168, 21)
        Me.cmb_Tipo_Utilizacao.TabIndex = 314
        Me.cmb_Tipo_Utilizacao.Tag = ""
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(101, 199)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(92, 13)
        Me.Label117.TabIndex = 315
        Me.Label117.Tag = ""
        Me.Label117.Text = "Tipo de Utilização"
        '
        'cmbUf
        '
        Me.cmbUf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUf.FormattingEnabled = True
        Me.cmbUf.Items.AddRange(New Object() {"", "AC", "AL", "AP", "AM", "BA", "CE", "DF", "ES", "GO", "MA", "MT", "MS", "MG", "PA", "PB", "PR", "PE", "PI", "RJ", "RN", "RS", "RO", "RR", "SC", "SP", "SE", "TO"})
        Me.cmbUf.Location = New System.Drawing.Point(200, 169)
        Me.cmbUf.Name = "cmbUf"
        Me.cmbUf.Size = New System.Drawing.Size(85, 21)
        Me.cmbUf.TabIndex = 221
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(61, 147)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 13)
        Me.Label2.TabIndex = 220
        Me.Label2.Text = "Número Terminal Adicional"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(106, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 220
        Me.Label1.Text = "Número Terminal"
        '
        'lab_Categoria_Estabelecimento
        '
        Me.lab_Categoria_Estabelecimento.AutoSize = True
        Me.lab_Categoria_Estabelecimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Categoria_Estabelecimento.Location = New System.Drawing.Point(173, 172)
        Me.lab_Categoria_Estabelecimento.Name = "lab_Categoria_Estabelecimento"
        Me.lab_Categoria_Estabelecimento.Size = New System.Drawing.Size(20, 13)
        Me.lab_Categoria_Estabelecimento.TabIndex = 218
        Me.lab_Categoria_Estabelecimento.Text = "UF"
        '
        'txtCodigoAssinante
        '
        Me.txtCodigoAssinante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoAssinante.Location = New System.Drawing.Point(200, 19)
        Me.txtCodigoAssinante.Name = "txtCodigoAssinante"
        Me.txtCodigoAssinante.Size = New System.Drawing.Size(204, 21)
        Me.txtCodigoAssinante.TabIndex = 0
        '
        'txtNumeroTerminalAdicional
        '
        Me.txtNumeroTerminalAdicional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroTerminalAdicional.Location = New System.Drawing.Point(200, 144)
        Me.txtNumeroTerminalAdicional.Name = "txtNumeroTerminalAdicional"
        Me.txtNumeroTerminalAdicional.Size = New System.Drawing.Size(86, 21)
        Me.txtNumeroTerminalAdicional.TabIndex = 6
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(103, 22)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(90, 13)
        Me.Label62.TabIndex = 204
        Me.Label62.Text = "Código Assinante"
        '
        'txtDataFimContrato
        '
        Me.txtDataFimContrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFimContrato.Location = New System.Drawing.Point(200, 94)
        Me.txtDataFimContrato.Name = "txtDataFimContrato"
        Me.txtDataFimContrato.Size = New System.Drawing.Size(85, 21)
        Me.txtDataFimContrato.TabIndex = 4
        Me.txtDataFimContrato.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNumeroContrato
        '
        Me.txtNumeroContrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroContrato.Location = New System.Drawing.Point(200, 44)
        Me.txtNumeroContrato.Name = "txtNumeroContrato"
        Me.txtNumeroContrato.Size = New System.Drawing.Size(204, 21)
        Me.txtNumeroContrato.TabIndex = 1
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(106, 97)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(87, 13)
        Me.Label75.TabIndex = 214
        Me.Label75.Text = "Dt. Fim Contrato"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(103, 47)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(90, 13)
        Me.Label71.TabIndex = 206
        Me.Label71.Text = "Número Contrato"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(97, 72)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(96, 13)
        Me.Label72.TabIndex = 208
        Me.Label72.Text = "Dt. Inicio Contrato"
        '
        'txtDataInicioContrato
        '
        Me.txtDataInicioContrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataInicioContrato.Location = New System.Drawing.Point(200, 69)
        Me.txtDataInicioContrato.Name = "txtDataInicioContrato"
        Me.txtDataInicioContrato.Size = New System.Drawing.Size(85, 21)
        Me.txtDataInicioContrato.TabIndex = 2
        Me.txtDataInicioContrato.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNumeroTerminal
        '
        Me.txtNumeroTerminal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroTerminal.Location = New System.Drawing.Point(200, 119)
        Me.txtNumeroTerminal.Name = "txtNumeroTerminal"
        Me.txtNumeroTerminal.Size = New System.Drawing.Size(85, 21)
        Me.txtNumeroTerminal.TabIndex = 5
        Me.txtNumeroTerminal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(209, 67)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 81
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'lblCodigoEntidade
        '
        Me.lblCodigoEntidade.AutoSize = True
        Me.lblCodigoEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigoEntidade.Location = New System.Drawing.Point(160, 67)
        Me.lblCodigoEntidade.Name = "lblCodigoEntidade"
        Me.lblCodigoEntidade.Size = New System.Drawing.Size(45, 13)
        Me.lblCodigoEntidade.TabIndex = 81
        Me.lblCodigoEntidade.Text = "Codigo"
        '
        'frmDadosAssinante
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(754, 330)
        Me.Controls.Add(Me.gbPrincipal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.StatusStrip2)
        Me.Controls.Add(Me.lbl_Entidade)
        Me.Controls.Add(Me.lblCodigoEntidade)
        Me.Name = "frmDadosAssinante"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Dados de Assinantes"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.gbPrincipal.ResumeLayout(False)
        Me.gbPrincipal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDataCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDataAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUsuarioAtualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUsuarioCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents gbPrincipal As System.Windows.Forms.GroupBox
    Friend WithEvents lab_Categoria_Estabelecimento As System.Windows.Forms.Label
    Friend WithEvents txtCodigoAssinante As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents txtNumeroTerminalAdicional As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents txtDataFimContrato As System.Windows.Forms.TextBox
    Friend WithEvents txtNumeroContrato As System.Windows.Forms.TextBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents txtDataInicioContrato As System.Windows.Forms.TextBox
    Friend WithEvents txtNumeroTerminal As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbUf As System.Windows.Forms.ComboBox
    Friend WithEvents lblCodigoEntidade As System.Windows.Forms.Label
    Friend WithEvents cmb_Tipo_Utilizacao As Windows.Forms.ComboBox
    Friend WithEvents Label117 As Windows.Forms.Label
End Class
