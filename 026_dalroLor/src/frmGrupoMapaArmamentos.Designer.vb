<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGrupoMapaArmamentos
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGrupoMapaArmamentos))
		Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
		Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
		Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtDescricao = New System.Windows.Forms.TextBox()
		Me.barMenu = New System.Windows.Forms.ToolStrip()
		Me.btnNovo = New System.Windows.Forms.ToolStripButton()
		Me.btnEditar = New System.Windows.Forms.ToolStripButton()
		Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
		Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
		Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
		Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
		Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
		Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
		Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
		Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
		Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
		Me.btnHistoricoAlteracoes = New System.Windows.Forms.ToolStripButton()
		Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
		Me.btnSair = New System.Windows.Forms.ToolStripButton()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.txtCodigo = New System.Windows.Forms.TextBox()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.stb_Usuarios.SuspendLayout()
		Me.barMenu.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'ed_Usuario_Atualizou
		'
		Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
		Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
		Me.ed_Usuario_Atualizou.Text = " por "
		'
		'stb_Usuarios
		'
		Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
		Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
		Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
		Me.stb_Usuarios.Name = "stb_Usuarios"
		Me.stb_Usuarios.Size = New System.Drawing.Size(800, 22)
		Me.stb_Usuarios.TabIndex = 230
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
		Me.lbl_DtCadastro.Tag = "DT_CADASTRO"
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
		Me.lbl_Usuario.Tag = "DS_USUARIO_CADASTRO"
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
		Me.lbl_DtAtualizacao.Tag = "DT_ATUALIZACAO"
		Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
		'
		'lbl_UsuarioAt
		'
		Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
		Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
		Me.lbl_UsuarioAt.Tag = "DS_USUARIO_ATUALIZACAO"
		Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(33, 4)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(62, 13)
		Me.Label2.TabIndex = 224
		Me.Label2.Text = "Descrição"
		'
		'txtDescricao
		'
		Me.txtDescricao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDescricao.Location = New System.Drawing.Point(107, 1)
		Me.txtDescricao.MaxLength = 200
		Me.txtDescricao.Multiline = True
		Me.txtDescricao.Name = "txtDescricao"
		Me.txtDescricao.Size = New System.Drawing.Size(681, 131)
		Me.txtDescricao.TabIndex = 219
		Me.txtDescricao.Tag = "DS_DESCRICAO"
		'
		'barMenu
		'
		Me.barMenu.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnPesquisar, Me.separador2, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.btnHistoricoAlteracoes, Me.separador4, Me.btnSair})
		Me.barMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
		Me.barMenu.Location = New System.Drawing.Point(0, 0)
		Me.barMenu.Name = "barMenu"
		Me.barMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
		Me.barMenu.Size = New System.Drawing.Size(800, 25)
		Me.barMenu.TabIndex = 222
		'
		'btnNovo
		'
		Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnNovo.Enabled = False
		Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
		Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnNovo.Name = "btnNovo"
		Me.btnNovo.Size = New System.Drawing.Size(23, 22)
		'
		'btnEditar
		'
		Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnEditar.Enabled = False
		Me.btnEditar.Image = CType(resources.GetObject("btnEditar.Image"), System.Drawing.Image)
		Me.btnEditar.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnEditar.Name = "btnEditar"
		Me.btnEditar.Size = New System.Drawing.Size(23, 22)
		'
		'btnExcluir
		'
		Me.btnExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnExcluir.Image = CType(resources.GetObject("btnExcluir.Image"), System.Drawing.Image)
		Me.btnExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnExcluir.Name = "btnExcluir"
		Me.btnExcluir.Size = New System.Drawing.Size(23, 22)
		'
		'separador1
		'
		Me.separador1.Name = "separador1"
		Me.separador1.Size = New System.Drawing.Size(6, 25)
		'
		'btnPesquisar
		'
		Me.btnPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
		Me.btnPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnPesquisar.Name = "btnPesquisar"
		Me.btnPesquisar.Size = New System.Drawing.Size(23, 22)
		'
		'separador2
		'
		Me.separador2.Name = "separador2"
		Me.separador2.Size = New System.Drawing.Size(6, 25)
		'
		'btnSalvar
		'
		Me.btnSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnSalvar.Image = CType(resources.GetObject("btnSalvar.Image"), System.Drawing.Image)
		Me.btnSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnSalvar.Name = "btnSalvar"
		Me.btnSalvar.Size = New System.Drawing.Size(23, 22)
		'
		'btnCancelar
		'
		Me.btnCancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
		Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnCancelar.Name = "btnCancelar"
		Me.btnCancelar.Size = New System.Drawing.Size(23, 22)
		'
		'separador3
		'
		Me.separador3.Name = "separador3"
		Me.separador3.Size = New System.Drawing.Size(6, 25)
		'
		'btnAjuda
		'
		Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
		Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnAjuda.Name = "btnAjuda"
		Me.btnAjuda.Size = New System.Drawing.Size(23, 22)
		'
		'btnInformacao
		'
		Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
		Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnInformacao.Name = "btnInformacao"
		Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
		Me.btnInformacao.Text = "ToolStripButton4"
		'
		'btnHistoricoAlteracoes
		'
		Me.btnHistoricoAlteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnHistoricoAlteracoes.Image = CType(resources.GetObject("btnHistoricoAlteracoes.Image"), System.Drawing.Image)
		Me.btnHistoricoAlteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnHistoricoAlteracoes.Name = "btnHistoricoAlteracoes"
		Me.btnHistoricoAlteracoes.Size = New System.Drawing.Size(23, 22)
		Me.btnHistoricoAlteracoes.Text = "Log / Histórico de Alterações"
		'
		'separador4
		'
		Me.separador4.Name = "separador4"
		Me.separador4.Size = New System.Drawing.Size(6, 25)
		'
		'btnSair
		'
		Me.btnSair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnSair.Image = CType(resources.GetObject("btnSair.Image"), System.Drawing.Image)
		Me.btnSair.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnSair.Name = "btnSair"
		Me.btnSair.Size = New System.Drawing.Size(23, 22)
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(50, 5)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(45, 13)
		Me.Label1.TabIndex = 223
		Me.Label1.Text = "Código"
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.txtCodigo)
		Me.Panel1.Controls.Add(Me.Label1)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 47)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(800, 25)
		Me.Panel1.TabIndex = 231
		Me.Panel1.Tag = ""
		'
		'txtCodigo
		'
		Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCodigo.Location = New System.Drawing.Point(107, 2)
		Me.txtCodigo.Name = "txtCodigo"
		Me.txtCodigo.Size = New System.Drawing.Size(69, 21)
		Me.txtCodigo.TabIndex = 233
		Me.txtCodigo.Tag = "CD_CODIGO"
		Me.txtCodigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.txtDescricao)
		Me.Panel2.Controls.Add(Me.Label2)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel2.Location = New System.Drawing.Point(0, 72)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(800, 137)
		Me.Panel2.TabIndex = 232
		'
		'frmGrupoMapaArmamentos
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(800, 212)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.stb_Usuarios)
		Me.Controls.Add(Me.barMenu)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.KeyPreview = True
		Me.Name = "frmGrupoMapaArmamentos"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Cadastro Grupo Mapa Armamento"
		Me.stb_Usuarios.ResumeLayout(False)
		Me.stb_Usuarios.PerformLayout()
		Me.barMenu.ResumeLayout(False)
		Me.barMenu.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
	Friend WithEvents stb_Usuarios As StatusStrip
	Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
	Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
	Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
	Friend WithEvents lbl_Usuario As ToolStripStatusLabel
	Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
	Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
	Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
	Friend WithEvents Label2 As Label
	Friend WithEvents txtDescricao As TextBox
	Friend WithEvents barMenu As ToolStrip
	Friend WithEvents btnNovo As ToolStripButton
	Friend WithEvents btnEditar As ToolStripButton
	Friend WithEvents btnExcluir As ToolStripButton
	Friend WithEvents separador1 As ToolStripSeparator
	Friend WithEvents btnPesquisar As ToolStripButton
	Friend WithEvents separador2 As ToolStripSeparator
	Friend WithEvents btnSalvar As ToolStripButton
	Friend WithEvents btnCancelar As ToolStripButton
	Friend WithEvents separador3 As ToolStripSeparator
	Friend WithEvents btnAjuda As ToolStripButton
	Friend WithEvents btnInformacao As ToolStripButton
	Friend WithEvents btnHistoricoAlteracoes As ToolStripButton
	Friend WithEvents separador4 As ToolStripSeparator
	Friend WithEvents btnSair As ToolStripButton
	Friend WithEvents Label1 As Label
	Friend WithEvents Panel1 As Panel
	Friend WithEvents txtCodigo As TextBox
	Friend WithEvents Panel2 As Panel
End Class
