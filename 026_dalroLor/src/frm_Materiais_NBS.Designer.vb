<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Materiais_NBS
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
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais_NBS))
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
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btnDetalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_AliquotasEstado = New System.Windows.Forms.ToolStripMenuItem()
        Me.lb_IdLabel = New System.Windows.Forms.Label()
        Me.txt_DescricaoNbs = New System.Windows.Forms.TextBox()
        Me.lb_DescricaoNbs = New System.Windows.Forms.Label()
        Me.lbl_Id = New System.Windows.Forms.Label()
        Me.lb_DescricaoAliquota = New System.Windows.Forms.Label()
        Me.txt_DescricaoAliquota = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.lb_UsuarioDataCadastroLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioDataCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lb_UsuarioCadastroLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lb_UsuarioDataAtualizacaoLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioDataAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lb_UsuarioAtualizacaoLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lb_CapituloNbs = New System.Windows.Forms.Label()
        Me.txt_CapituloNbs = New System.Windows.Forms.TextBox()
        Me.lb_Nbs = New System.Windows.Forms.Label()
        Me.txt_Nbs = New System.Windows.Forms.TextBox()
        Me.lb_PercentualTributos = New System.Windows.Forms.Label()
        Me.txt_PercentualTributos = New System.Windows.Forms.TextBox()
        Me.lb_PercentualTributosImportacao = New System.Windows.Forms.Label()
        Me.txt_PercentualTributosImportacao = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes, Me.btnDetalhamento})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(770, 25)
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
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'btnDetalhamento
        '
        Me.btnDetalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDetalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_AliquotasEstado})
        Me.btnDetalhamento.Image = CType(resources.GetObject("btnDetalhamento.Image"), System.Drawing.Image)
        Me.btnDetalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDetalhamento.Name = "btnDetalhamento"
        Me.btnDetalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_AliquotasEstado
        '
        Me.btn_AliquotasEstado.Name = "btn_AliquotasEstado"
        Me.btn_AliquotasEstado.Size = New System.Drawing.Size(183, 22)
        Me.btn_AliquotasEstado.Text = "Alíquotas por Estado"
        '
        'lb_IdLabel
        '
        Me.lb_IdLabel.AutoSize = True
        Me.lb_IdLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_IdLabel.Location = New System.Drawing.Point(137, 59)
        Me.lb_IdLabel.Name = "lb_IdLabel"
        Me.lb_IdLabel.Size = New System.Drawing.Size(45, 13)
        Me.lb_IdLabel.TabIndex = 4
        Me.lb_IdLabel.Text = "Código"
        '
        'txt_DescricaoNbs
        '
        Me.txt_DescricaoNbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DescricaoNbs.Location = New System.Drawing.Point(197, 107)
        Me.txt_DescricaoNbs.MaxLength = 1500
        Me.txt_DescricaoNbs.Name = "txt_DescricaoNbs"
        Me.txt_DescricaoNbs.Size = New System.Drawing.Size(557, 21)
        Me.txt_DescricaoNbs.TabIndex = 4
        '
        'lb_DescricaoNbs
        '
        Me.lb_DescricaoNbs.AutoSize = True
        Me.lb_DescricaoNbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_DescricaoNbs.Location = New System.Drawing.Point(96, 110)
        Me.lb_DescricaoNbs.Name = "lb_DescricaoNbs"
        Me.lb_DescricaoNbs.Size = New System.Drawing.Size(86, 13)
        Me.lb_DescricaoNbs.TabIndex = 6
        Me.lb_DescricaoNbs.Text = "Descrição NBS"
        '
        'lbl_Id
        '
        Me.lbl_Id.AutoSize = True
        Me.lbl_Id.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Id.Location = New System.Drawing.Point(194, 59)
        Me.lbl_Id.Name = "lbl_Id"
        Me.lbl_Id.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Id.TabIndex = 2
        Me.lbl_Id.Text = "00000"
        '
        'lb_DescricaoAliquota
        '
        Me.lb_DescricaoAliquota.AutoSize = True
        Me.lb_DescricaoAliquota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_DescricaoAliquota.Location = New System.Drawing.Point(87, 164)
        Me.lb_DescricaoAliquota.Name = "lb_DescricaoAliquota"
        Me.lb_DescricaoAliquota.Size = New System.Drawing.Size(95, 13)
        Me.lb_DescricaoAliquota.TabIndex = 28
        Me.lb_DescricaoAliquota.Text = "Descrição Alíquota"
        '
        'txt_DescricaoAliquota
        '
        Me.txt_DescricaoAliquota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DescricaoAliquota.Location = New System.Drawing.Point(197, 161)
        Me.txt_DescricaoAliquota.MaxLength = 5
        Me.txt_DescricaoAliquota.Name = "txt_DescricaoAliquota"
        Me.txt_DescricaoAliquota.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_DescricaoAliquota.Size = New System.Drawing.Size(71, 21)
        Me.txt_DescricaoAliquota.TabIndex = 6
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lb_UsuarioDataCadastroLabel, Me.lbl_UsuarioDataCadastro, Me.lb_UsuarioCadastroLabel, Me.lbl_UsuarioCadastro, Me.lb_UsuarioDataAtualizacaoLabel, Me.lbl_UsuarioDataAtualizacao, Me.lb_UsuarioAtualizacaoLabel, Me.lbl_UsuarioAtualizacao})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(770, 22)
        Me.stb_Usuarios.TabIndex = 1
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'lb_UsuarioDataCadastroLabel
        '
        Me.lb_UsuarioDataCadastroLabel.Name = "lb_UsuarioDataCadastroLabel"
        Me.lb_UsuarioDataCadastroLabel.Size = New System.Drawing.Size(93, 17)
        Me.lb_UsuarioDataCadastroLabel.Text = "Cadastrado em: "
        '
        'lbl_UsuarioDataCadastro
        '
        Me.lbl_UsuarioDataCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_UsuarioDataCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_UsuarioDataCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioDataCadastro.Name = "lbl_UsuarioDataCadastro"
        Me.lbl_UsuarioDataCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_UsuarioDataCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_UsuarioDataCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_UsuarioCadastroLabel
        '
        Me.lb_UsuarioCadastroLabel.Name = "lb_UsuarioCadastroLabel"
        Me.lb_UsuarioCadastroLabel.Size = New System.Drawing.Size(31, 17)
        Me.lb_UsuarioCadastroLabel.Text = " por "
        '
        'lbl_UsuarioCadastro
        '
        Me.lbl_UsuarioCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioCadastro.Name = "lbl_UsuarioCadastro"
        Me.lbl_UsuarioCadastro.Size = New System.Drawing.Size(111, 17)
        Me.lbl_UsuarioCadastro.Text = "Usuário Cadastrou"
        '
        'lb_UsuarioDataAtualizacaoLabel
        '
        Me.lb_UsuarioDataAtualizacaoLabel.Name = "lb_UsuarioDataAtualizacaoLabel"
        Me.lb_UsuarioDataAtualizacaoLabel.Size = New System.Drawing.Size(92, 17)
        Me.lb_UsuarioDataAtualizacaoLabel.Text = " Atualizado em: "
        '
        'lbl_UsuarioDataAtualizacao
        '
        Me.lbl_UsuarioDataAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioDataAtualizacao.Name = "lbl_UsuarioDataAtualizacao"
        Me.lbl_UsuarioDataAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_UsuarioDataAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'lb_UsuarioAtualizacaoLabel
        '
        Me.lb_UsuarioAtualizacaoLabel.Name = "lb_UsuarioAtualizacaoLabel"
        Me.lb_UsuarioAtualizacaoLabel.Size = New System.Drawing.Size(31, 17)
        Me.lb_UsuarioAtualizacaoLabel.Text = " por "
        '
        'lbl_UsuarioAtualizacao
        '
        Me.lbl_UsuarioAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAtualizacao.Name = "lbl_UsuarioAtualizacao"
        Me.lbl_UsuarioAtualizacao.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAtualizacao.Text = "Usuário Atualizou"
        '
        'lb_CapituloNbs
        '
        Me.lb_CapituloNbs.AutoSize = True
        Me.lb_CapituloNbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_CapituloNbs.Location = New System.Drawing.Point(114, 137)
        Me.lb_CapituloNbs.Name = "lb_CapituloNbs"
        Me.lb_CapituloNbs.Size = New System.Drawing.Size(68, 13)
        Me.lb_CapituloNbs.TabIndex = 219
        Me.lb_CapituloNbs.Text = "Capítulo NBS"
        '
        'txt_CapituloNbs
        '
        Me.txt_CapituloNbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CapituloNbs.Location = New System.Drawing.Point(197, 134)
        Me.txt_CapituloNbs.MaxLength = 9
        Me.txt_CapituloNbs.Name = "txt_CapituloNbs"
        Me.txt_CapituloNbs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_CapituloNbs.Size = New System.Drawing.Size(71, 21)
        Me.txt_CapituloNbs.TabIndex = 5
        '
        'lb_Nbs
        '
        Me.lb_Nbs.AutoSize = True
        Me.lb_Nbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Nbs.Location = New System.Drawing.Point(154, 83)
        Me.lb_Nbs.Name = "lb_Nbs"
        Me.lb_Nbs.Size = New System.Drawing.Size(28, 13)
        Me.lb_Nbs.TabIndex = 221
        Me.lb_Nbs.Text = "NBS"
        '
        'txt_Nbs
        '
        Me.txt_Nbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nbs.Location = New System.Drawing.Point(197, 80)
        Me.txt_Nbs.MaxLength = 10
        Me.txt_Nbs.Name = "txt_Nbs"
        Me.txt_Nbs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Nbs.Size = New System.Drawing.Size(71, 21)
        Me.txt_Nbs.TabIndex = 3
        '
        'lb_PercentualTributos
        '
        Me.lb_PercentualTributos.AutoSize = True
        Me.lb_PercentualTributos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_PercentualTributos.Location = New System.Drawing.Point(122, 191)
        Me.lb_PercentualTributos.Name = "lb_PercentualTributos"
        Me.lb_PercentualTributos.Size = New System.Drawing.Size(60, 13)
        Me.lb_PercentualTributos.TabIndex = 260
        Me.lb_PercentualTributos.Tag = "tag_PercentualTributos"
        Me.lb_PercentualTributos.Text = "% Tributos"
        '
        'txt_PercentualTributos
        '
        Me.txt_PercentualTributos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PercentualTributos.Location = New System.Drawing.Point(197, 188)
        Me.txt_PercentualTributos.Name = "txt_PercentualTributos"
        Me.txt_PercentualTributos.Size = New System.Drawing.Size(86, 21)
        Me.txt_PercentualTributos.TabIndex = 7
        Me.txt_PercentualTributos.Tag = "tag_PercentualTributos"
        Me.txt_PercentualTributos.Text = "0,00"
        Me.txt_PercentualTributos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lb_PercentualTributosImportacao
        '
        Me.lb_PercentualTributosImportacao.AutoSize = True
        Me.lb_PercentualTributosImportacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_PercentualTributosImportacao.Location = New System.Drawing.Point(64, 218)
        Me.lb_PercentualTributosImportacao.Name = "lb_PercentualTributosImportacao"
        Me.lb_PercentualTributosImportacao.Size = New System.Drawing.Size(118, 13)
        Me.lb_PercentualTributosImportacao.TabIndex = 262
        Me.lb_PercentualTributosImportacao.Tag = "tag_PercentualTributosImportacao"
        Me.lb_PercentualTributosImportacao.Text = "% Tributos Importação"
        '
        'txt_PercentualTributosImportacao
        '
        Me.txt_PercentualTributosImportacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PercentualTributosImportacao.Location = New System.Drawing.Point(197, 215)
        Me.txt_PercentualTributosImportacao.Name = "txt_PercentualTributosImportacao"
        Me.txt_PercentualTributosImportacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_PercentualTributosImportacao.TabIndex = 8
        Me.txt_PercentualTributosImportacao.Tag = "tag_PercentualTributosImportacao"
        Me.txt_PercentualTributosImportacao.Text = "0,00"
        Me.txt_PercentualTributosImportacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BackgroundWorker1
        '
        '
        'frm_Materiais_NBS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(770, 263)
        Me.Controls.Add(Me.lb_PercentualTributosImportacao)
        Me.Controls.Add(Me.txt_PercentualTributosImportacao)
        Me.Controls.Add(Me.lb_PercentualTributos)
        Me.Controls.Add(Me.txt_PercentualTributos)
        Me.Controls.Add(Me.lb_Nbs)
        Me.Controls.Add(Me.txt_Nbs)
        Me.Controls.Add(Me.lb_CapituloNbs)
        Me.Controls.Add(Me.txt_CapituloNbs)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.lb_DescricaoAliquota)
        Me.Controls.Add(Me.txt_DescricaoAliquota)
        Me.Controls.Add(Me.lbl_Id)
        Me.Controls.Add(Me.lb_DescricaoNbs)
        Me.Controls.Add(Me.txt_DescricaoNbs)
        Me.Controls.Add(Me.lb_IdLabel)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Materiais_NBS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "3"
        Me.Text = "Cadastro de NBS"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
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
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents lb_IdLabel As System.Windows.Forms.Label
    Friend WithEvents txt_DescricaoNbs As System.Windows.Forms.TextBox
    Friend WithEvents lb_DescricaoNbs As System.Windows.Forms.Label
    Friend WithEvents lbl_Id As System.Windows.Forms.Label
    Friend WithEvents lb_DescricaoAliquota As System.Windows.Forms.Label
    Friend WithEvents txt_DescricaoAliquota As System.Windows.Forms.TextBox
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents lb_UsuarioDataCadastroLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioDataCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lb_UsuarioCadastroLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lb_UsuarioDataAtualizacaoLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioDataAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lb_UsuarioAtualizacaoLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents lb_CapituloNbs As System.Windows.Forms.Label
    Friend WithEvents txt_CapituloNbs As System.Windows.Forms.TextBox
    Friend WithEvents lb_Nbs As System.Windows.Forms.Label
    Friend WithEvents txt_Nbs As System.Windows.Forms.TextBox
    Friend WithEvents lb_PercentualTributos As System.Windows.Forms.Label
    Friend WithEvents txt_PercentualTributos As System.Windows.Forms.TextBox
    Friend WithEvents lb_PercentualTributosImportacao As System.Windows.Forms.Label
    Friend WithEvents txt_PercentualTributosImportacao As System.Windows.Forms.TextBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnDetalhamento As ToolStripDropDownButton
    Friend WithEvents btn_AliquotasEstado As ToolStripMenuItem
End Class
