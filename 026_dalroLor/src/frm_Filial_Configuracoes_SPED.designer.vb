<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Filial_Configuracoes_SPED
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Filial_Configuracoes_SPED))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Perfil = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb_Indicador_Atividade = New System.Windows.Forms.ComboBox()
        Me.cmb_C170 = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_C170_Gerar_ExtensaoCTB = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_C130 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_C470_Gerar_ExtensaoCTB = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txt_SubGrupo_Nao_Mostra_Inventario = New System.Windows.Forms.TextBox()
        Me.lab_SubGrupo_Nao_Mostra_Inventario = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_ValorPadraoValorUnitarioIntentario = New System.Windows.Forms.ComboBox()
        Me.cmb_D590_Gerar_ExtensaoCTB = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_C170_Servicos = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_C140 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_D190_Integracao = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_Limitar_Observacao_C195 = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_Limitar_C110 = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_GerarBlocoK = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbGerarBlocoB = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbGerarRegistroK280 = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmbGerarMensagemPadrao0450 = New System.Windows.Forms.ComboBox()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbGerarBloco1601 = New System.Windows.Forms.ComboBox()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmb_Gera_C101_D101_integracao_fiscal = New System.Windows.Forms.ComboBox()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Gera_K200_K280_Bloco_K = New System.Windows.Forms.ComboBox()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmb_C177_65 = New System.Windows.Forms.ComboBox()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_C170_65 = New System.Windows.Forms.ComboBox()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmb177 = New System.Windows.Forms.ComboBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.pnlClassificacao = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbClassificacaoEstabelecimento = New System.Windows.Forms.ComboBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_Contador = New System.Windows.Forms.Label()
        Me.btn_Contador = New System.Windows.Forms.Button()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txt_Contador = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.pnlPrincipal.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlClassificacao.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Editar, Me.separador1, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1034, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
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
        'Loading
        '
        Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(0, 0)
        Me.Loading.LoadingCircleControl.Name = "Loading"
        Me.Loading.LoadingCircleControl.NumberSpoke = 24
        Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
        Me.Loading.LoadingCircleControl.RotationSpeed = 100
        Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 22)
        Me.Loading.LoadingCircleControl.SpokeThickness = 4
        Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Me.Loading.LoadingCircleControl.TabIndex = 1
        Me.Loading.LoadingCircleControl.Text = "Aguarde Carregando..."
        Me.Loading.LoadingCircleControl.Visible = False
        Me.Loading.Name = "Loading"
        Me.Loading.Size = New System.Drawing.Size(26, 22)
        Me.Loading.Text = "Aguarde Carregando..."
        Me.Loading.Visible = False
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
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 702)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1034, 22)
        Me.StatusStrip1.TabIndex = 16
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(128, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(159, 13)
        Me.Label3.TabIndex = 176
        Me.Label3.Text = "Perfil da Apresentação do SPED"
        '
        'cmb_Perfil
        '
        Me.cmb_Perfil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Perfil.FormattingEnabled = True
        Me.cmb_Perfil.Items.AddRange(New Object() {"A", "B", "C"})
        Me.cmb_Perfil.Location = New System.Drawing.Point(294, 1)
        Me.cmb_Perfil.Name = "cmb_Perfil"
        Me.cmb_Perfil.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Perfil.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(134, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(153, 13)
        Me.Label1.TabIndex = 178
        Me.Label1.Text = "Indicador de Tipo de Atividade"
        '
        'cmb_Indicador_Atividade
        '
        Me.cmb_Indicador_Atividade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Indicador_Atividade.FormattingEnabled = True
        Me.cmb_Indicador_Atividade.Items.AddRange(New Object() {"Industrial ou equiparado a industrial", "Outros"})
        Me.cmb_Indicador_Atividade.Location = New System.Drawing.Point(294, 1)
        Me.cmb_Indicador_Atividade.Name = "cmb_Indicador_Atividade"
        Me.cmb_Indicador_Atividade.Size = New System.Drawing.Size(220, 21)
        Me.cmb_Indicador_Atividade.TabIndex = 5
        '
        'cmb_C170
        '
        Me.cmb_C170.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_C170.FormattingEnabled = True
        Me.cmb_C170.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_C170.Location = New System.Drawing.Point(294, 1)
        Me.cmb_C170.Name = "cmb_C170"
        Me.cmb_C170.Size = New System.Drawing.Size(60, 21)
        Me.cmb_C170.TabIndex = 8
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(142, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(145, 13)
        Me.Label16.TabIndex = 180
        Me.Label16.Text = "Gerar C170 Notas Modelo 55"
        '
        'cmb_C170_Gerar_ExtensaoCTB
        '
        Me.cmb_C170_Gerar_ExtensaoCTB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_C170_Gerar_ExtensaoCTB.FormattingEnabled = True
        Me.cmb_C170_Gerar_ExtensaoCTB.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_C170_Gerar_ExtensaoCTB.Location = New System.Drawing.Point(294, 1)
        Me.cmb_C170_Gerar_ExtensaoCTB.Name = "cmb_C170_Gerar_ExtensaoCTB"
        Me.cmb_C170_Gerar_ExtensaoCTB.Size = New System.Drawing.Size(60, 21)
        Me.cmb_C170_Gerar_ExtensaoCTB.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(118, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(169, 13)
        Me.Label2.TabIndex = 182
        Me.Label2.Text = "Gerar C170 com Extensão - CFOP"
        '
        'cmb_C130
        '
        Me.cmb_C130.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_C130.FormattingEnabled = True
        Me.cmb_C130.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_C130.Location = New System.Drawing.Point(294, 1)
        Me.cmb_C130.Name = "cmb_C130"
        Me.cmb_C130.Size = New System.Drawing.Size(60, 21)
        Me.cmb_C130.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(142, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(145, 13)
        Me.Label4.TabIndex = 184
        Me.Label4.Text = "Gerar C130 Notas Modelo 55"
        '
        'cmb_C470_Gerar_ExtensaoCTB
        '
        Me.cmb_C470_Gerar_ExtensaoCTB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_C470_Gerar_ExtensaoCTB.FormattingEnabled = True
        Me.cmb_C470_Gerar_ExtensaoCTB.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_C470_Gerar_ExtensaoCTB.Location = New System.Drawing.Point(294, 1)
        Me.cmb_C470_Gerar_ExtensaoCTB.Name = "cmb_C470_Gerar_ExtensaoCTB"
        Me.cmb_C470_Gerar_ExtensaoCTB.Size = New System.Drawing.Size(60, 21)
        Me.cmb_C470_Gerar_ExtensaoCTB.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(118, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(169, 13)
        Me.Label5.TabIndex = 186
        Me.Label5.Text = "Gerar C470 com Extensão - CFOP"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(433, 7)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(404, 13)
        Me.Label75.TabIndex = 14
        Me.Label75.Tag = ""
        Me.Label75.Text = "Exemplo: Informar o Código do SubGrupo (Código separado por ;). Exemplo: 1;2;3"
        '
        'txt_SubGrupo_Nao_Mostra_Inventario
        '
        Me.txt_SubGrupo_Nao_Mostra_Inventario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo_Nao_Mostra_Inventario.Location = New System.Drawing.Point(294, 1)
        Me.txt_SubGrupo_Nao_Mostra_Inventario.Name = "txt_SubGrupo_Nao_Mostra_Inventario"
        Me.txt_SubGrupo_Nao_Mostra_Inventario.Size = New System.Drawing.Size(135, 21)
        Me.txt_SubGrupo_Nao_Mostra_Inventario.TabIndex = 13
        Me.txt_SubGrupo_Nao_Mostra_Inventario.Tag = "tag_tipo_item"
        '
        'lab_SubGrupo_Nao_Mostra_Inventario
        '
        Me.lab_SubGrupo_Nao_Mostra_Inventario.AutoSize = True
        Me.lab_SubGrupo_Nao_Mostra_Inventario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo_Nao_Mostra_Inventario.Location = New System.Drawing.Point(51, 5)
        Me.lab_SubGrupo_Nao_Mostra_Inventario.Name = "lab_SubGrupo_Nao_Mostra_Inventario"
        Me.lab_SubGrupo_Nao_Mostra_Inventario.Size = New System.Drawing.Size(236, 13)
        Me.lab_SubGrupo_Nao_Mostra_Inventario.TabIndex = 312
        Me.lab_SubGrupo_Nao_Mostra_Inventario.Tag = "tag_tipo_item"
        Me.lab_SubGrupo_Nao_Mostra_Inventario.Text = "SubGrupo que não Participa do Inventário/K200"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(118, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(169, 13)
        Me.Label6.TabIndex = 314
        Me.Label6.Tag = "tag_ValorPadraoInventario"
        Me.Label6.Text = "Valor padrão para o Valor Unitário"
        '
        'cmb_ValorPadraoValorUnitarioIntentario
        '
        Me.cmb_ValorPadraoValorUnitarioIntentario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ValorPadraoValorUnitarioIntentario.FormattingEnabled = True
        Me.cmb_ValorPadraoValorUnitarioIntentario.Items.AddRange(New Object() {"Custo Médio", "Última Compra", "Custo Final (Cadastro Produto)", "Custo Médio Final"})
        Me.cmb_ValorPadraoValorUnitarioIntentario.Location = New System.Drawing.Point(294, 1)
        Me.cmb_ValorPadraoValorUnitarioIntentario.Name = "cmb_ValorPadraoValorUnitarioIntentario"
        Me.cmb_ValorPadraoValorUnitarioIntentario.Size = New System.Drawing.Size(192, 21)
        Me.cmb_ValorPadraoValorUnitarioIntentario.TabIndex = 15
        '
        'cmb_D590_Gerar_ExtensaoCTB
        '
        Me.cmb_D590_Gerar_ExtensaoCTB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_D590_Gerar_ExtensaoCTB.FormattingEnabled = True
        Me.cmb_D590_Gerar_ExtensaoCTB.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_D590_Gerar_ExtensaoCTB.Location = New System.Drawing.Point(294, 1)
        Me.cmb_D590_Gerar_ExtensaoCTB.Name = "cmb_D590_Gerar_ExtensaoCTB"
        Me.cmb_D590_Gerar_ExtensaoCTB.Size = New System.Drawing.Size(60, 21)
        Me.cmb_D590_Gerar_ExtensaoCTB.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(118, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(169, 13)
        Me.Label7.TabIndex = 316
        Me.Label7.Text = "Gerar D590 com Extensão - CFOP"
        '
        'cmb_C170_Servicos
        '
        Me.cmb_C170_Servicos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_C170_Servicos.FormattingEnabled = True
        Me.cmb_C170_Servicos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_C170_Servicos.Location = New System.Drawing.Point(294, 1)
        Me.cmb_C170_Servicos.Name = "cmb_C170_Servicos"
        Me.cmb_C170_Servicos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_C170_Servicos.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(40, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(247, 13)
        Me.Label8.TabIndex = 318
        Me.Label8.Text = "Gerar C170/C190 Notas 55 - Serviços Conjugados"
        '
        'cmb_Gerar_C140
        '
        Me.cmb_Gerar_C140.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_C140.FormattingEnabled = True
        Me.cmb_Gerar_C140.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_C140.Location = New System.Drawing.Point(294, 1)
        Me.cmb_Gerar_C140.Name = "cmb_Gerar_C140"
        Me.cmb_Gerar_C140.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_C140.TabIndex = 7
        Me.cmb_Gerar_C140.Tag = "tag_Gerar_C140"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(225, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(62, 13)
        Me.Label9.TabIndex = 320
        Me.Label9.Tag = "tag_Gerar_C140"
        Me.Label9.Text = "Gerar C140"
        '
        'cmb_D190_Integracao
        '
        Me.cmb_D190_Integracao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_D190_Integracao.FormattingEnabled = True
        Me.cmb_D190_Integracao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_D190_Integracao.Location = New System.Drawing.Point(294, 1)
        Me.cmb_D190_Integracao.Name = "cmb_D190_Integracao"
        Me.cmb_D190_Integracao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_D190_Integracao.TabIndex = 16
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(70, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(217, 13)
        Me.Label10.TabIndex = 322
        Me.Label10.Text = "Gerar Compras D190 para Integração Fiscal"
        '
        'cmb_Limitar_Observacao_C195
        '
        Me.cmb_Limitar_Observacao_C195.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Limitar_Observacao_C195.FormattingEnabled = True
        Me.cmb_Limitar_Observacao_C195.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Limitar_Observacao_C195.Location = New System.Drawing.Point(294, 1)
        Me.cmb_Limitar_Observacao_C195.Name = "cmb_Limitar_Observacao_C195"
        Me.cmb_Limitar_Observacao_C195.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Limitar_Observacao_C195.TabIndex = 17
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(50, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(237, 13)
        Me.Label11.TabIndex = 324
        Me.Label11.Text = "Limitar Observação C195 para Integração Fiscal"
        '
        'cmb_Limitar_C110
        '
        Me.cmb_Limitar_C110.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Limitar_C110.FormattingEnabled = True
        Me.cmb_Limitar_C110.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Limitar_C110.Location = New System.Drawing.Point(294, 1)
        Me.cmb_Limitar_C110.Name = "cmb_Limitar_C110"
        Me.cmb_Limitar_C110.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Limitar_C110.TabIndex = 18
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(50, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(237, 13)
        Me.Label12.TabIndex = 328
        Me.Label12.Text = "Limitar Observação C110 para Integração Fiscal"
        '
        'cmb_GerarBlocoK
        '
        Me.cmb_GerarBlocoK.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_GerarBlocoK.FormattingEnabled = True
        Me.cmb_GerarBlocoK.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_GerarBlocoK.Location = New System.Drawing.Point(294, 0)
        Me.cmb_GerarBlocoK.Name = "cmb_GerarBlocoK"
        Me.cmb_GerarBlocoK.Size = New System.Drawing.Size(60, 21)
        Me.cmb_GerarBlocoK.TabIndex = 19
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(216, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(71, 13)
        Me.Label13.TabIndex = 330
        Me.Label13.Text = "Gerar Bloco K"
        '
        'cmbGerarBlocoB
        '
        Me.cmbGerarBlocoB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGerarBlocoB.FormattingEnabled = True
        Me.cmbGerarBlocoB.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGerarBlocoB.Location = New System.Drawing.Point(294, 1)
        Me.cmbGerarBlocoB.Name = "cmbGerarBlocoB"
        Me.cmbGerarBlocoB.Size = New System.Drawing.Size(60, 21)
        Me.cmbGerarBlocoB.TabIndex = 333
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(216, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 13)
        Me.Label15.TabIndex = 334
        Me.Label15.Text = "Gerar Bloco B"
        '
        'cmbGerarRegistroK280
        '
        Me.cmbGerarRegistroK280.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGerarRegistroK280.FormattingEnabled = True
        Me.cmbGerarRegistroK280.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGerarRegistroK280.Location = New System.Drawing.Point(294, 1)
        Me.cmbGerarRegistroK280.Name = "cmbGerarRegistroK280"
        Me.cmbGerarRegistroK280.Size = New System.Drawing.Size(60, 21)
        Me.cmbGerarRegistroK280.TabIndex = 335
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(183, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(104, 13)
        Me.Label17.TabIndex = 336
        Me.Label17.Text = "Gerar Registro K280"
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.Controls.Add(Me.Panel25)
        Me.pnlPrincipal.Controls.Add(Me.Panel22)
        Me.pnlPrincipal.Controls.Add(Me.Panel19)
        Me.pnlPrincipal.Controls.Add(Me.Panel21)
        Me.pnlPrincipal.Controls.Add(Me.Panel18)
        Me.pnlPrincipal.Controls.Add(Me.Panel17)
        Me.pnlPrincipal.Controls.Add(Me.Panel16)
        Me.pnlPrincipal.Controls.Add(Me.Panel15)
        Me.pnlPrincipal.Controls.Add(Me.Panel14)
        Me.pnlPrincipal.Controls.Add(Me.Panel13)
        Me.pnlPrincipal.Controls.Add(Me.Panel12)
        Me.pnlPrincipal.Controls.Add(Me.Panel11)
        Me.pnlPrincipal.Controls.Add(Me.Panel10)
        Me.pnlPrincipal.Controls.Add(Me.Panel9)
        Me.pnlPrincipal.Controls.Add(Me.Panel8)
        Me.pnlPrincipal.Controls.Add(Me.Panel7)
        Me.pnlPrincipal.Controls.Add(Me.Panel23)
        Me.pnlPrincipal.Controls.Add(Me.Panel24)
        Me.pnlPrincipal.Controls.Add(Me.Panel20)
        Me.pnlPrincipal.Controls.Add(Me.Panel6)
        Me.pnlPrincipal.Controls.Add(Me.Panel5)
        Me.pnlPrincipal.Controls.Add(Me.Panel4)
        Me.pnlPrincipal.Controls.Add(Me.pnlClassificacao)
        Me.pnlPrincipal.Controls.Add(Me.Panel3)
        Me.pnlPrincipal.Controls.Add(Me.Panel2)
        Me.pnlPrincipal.Controls.Add(Me.Panel1)
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 25)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Size = New System.Drawing.Size(1034, 674)
        Me.pnlPrincipal.TabIndex = 337
        Me.pnlPrincipal.Tag = "tag_dtsaida"
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.Label25)
        Me.Panel25.Controls.Add(Me.Label24)
        Me.Panel25.Controls.Add(Me.cmbGerarMensagemPadrao0450)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 618)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(1034, 24)
        Me.Panel25.TabIndex = 336
        Me.Panel25.Tag = "tag_dtsaida"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(58, 5)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(229, 13)
        Me.Label24.TabIndex = 332
        Me.Label24.Text = "Gerar Mensagem Padrão da Natureza no 0450"
        '
        'cmbGerarMensagemPadrao0450
        '
        Me.cmbGerarMensagemPadrao0450.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGerarMensagemPadrao0450.FormattingEnabled = True
        Me.cmbGerarMensagemPadrao0450.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGerarMensagemPadrao0450.Location = New System.Drawing.Point(294, 1)
        Me.cmbGerarMensagemPadrao0450.Name = "cmbGerarMensagemPadrao0450"
        Me.cmbGerarMensagemPadrao0450.Size = New System.Drawing.Size(60, 21)
        Me.cmbGerarMensagemPadrao0450.TabIndex = 331
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.Label21)
        Me.Panel22.Controls.Add(Me.cmbGerarBloco1601)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 594)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1034, 24)
        Me.Panel22.TabIndex = 333
        Me.Panel22.Tag = "tag_dtsaida"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(198, 5)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(89, 13)
        Me.Label21.TabIndex = 332
        Me.Label21.Text = "Gerar Bloco 1601"
        '
        'cmbGerarBloco1601
        '
        Me.cmbGerarBloco1601.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGerarBloco1601.FormattingEnabled = True
        Me.cmbGerarBloco1601.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGerarBloco1601.Location = New System.Drawing.Point(294, 1)
        Me.cmbGerarBloco1601.Name = "cmbGerarBloco1601"
        Me.cmbGerarBloco1601.Size = New System.Drawing.Size(60, 21)
        Me.cmbGerarBloco1601.TabIndex = 331
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.Label14)
        Me.Panel19.Controls.Add(Me.cmb_Gera_C101_D101_integracao_fiscal)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 570)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(1034, 24)
        Me.Panel19.TabIndex = 34
        Me.Panel19.Tag = "tag_dtsaida"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(86, 5)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(201, 13)
        Me.Label14.TabIndex = 332
        Me.Label14.Text = "Gerar C101/D101 para Integração Fiscal"
        '
        'cmb_Gera_C101_D101_integracao_fiscal
        '
        Me.cmb_Gera_C101_D101_integracao_fiscal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gera_C101_D101_integracao_fiscal.FormattingEnabled = True
        Me.cmb_Gera_C101_D101_integracao_fiscal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gera_C101_D101_integracao_fiscal.Location = New System.Drawing.Point(294, 1)
        Me.cmb_Gera_C101_D101_integracao_fiscal.Name = "cmb_Gera_C101_D101_integracao_fiscal"
        Me.cmb_Gera_C101_D101_integracao_fiscal.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gera_C101_D101_integracao_fiscal.TabIndex = 331
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.Label20)
        Me.Panel21.Controls.Add(Me.cmb_Gera_K200_K280_Bloco_K)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 543)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1034, 27)
        Me.Panel21.TabIndex = 33
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(111, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(176, 13)
        Me.Label20.TabIndex = 334
        Me.Label20.Text = "Gerar somente o BLOCO K 200/280"
        '
        'cmb_Gera_K200_K280_Bloco_K
        '
        Me.cmb_Gera_K200_K280_Bloco_K.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gera_K200_K280_Bloco_K.FormattingEnabled = True
        Me.cmb_Gera_K200_K280_Bloco_K.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gera_K200_K280_Bloco_K.Location = New System.Drawing.Point(294, 3)
        Me.cmb_Gera_K200_K280_Bloco_K.Name = "cmb_Gera_K200_K280_Bloco_K"
        Me.cmb_Gera_K200_K280_Bloco_K.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gera_K200_K280_Bloco_K.TabIndex = 333
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.Label17)
        Me.Panel18.Controls.Add(Me.cmbGerarRegistroK280)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 519)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1034, 24)
        Me.Panel18.TabIndex = 32
        Me.Panel18.Tag = "tag_dtsaida"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Label13)
        Me.Panel17.Controls.Add(Me.cmb_GerarBlocoK)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 495)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1034, 24)
        Me.Panel17.TabIndex = 31
        Me.Panel17.Tag = "tag_dtsaida"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.Label15)
        Me.Panel16.Controls.Add(Me.cmbGerarBlocoB)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 471)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1034, 24)
        Me.Panel16.TabIndex = 30
        Me.Panel16.Tag = "tag_dtsaida"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.Label12)
        Me.Panel15.Controls.Add(Me.cmb_Limitar_C110)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 447)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1034, 24)
        Me.Panel15.TabIndex = 29
        Me.Panel15.Tag = "tag_dtsaida"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.Label11)
        Me.Panel14.Controls.Add(Me.cmb_Limitar_Observacao_C195)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 423)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1034, 24)
        Me.Panel14.TabIndex = 28
        Me.Panel14.Tag = "tag_dtsaida"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.Label10)
        Me.Panel13.Controls.Add(Me.cmb_D190_Integracao)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 399)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1034, 24)
        Me.Panel13.TabIndex = 27
        Me.Panel13.Tag = "tag_dtsaida"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.Label6)
        Me.Panel12.Controls.Add(Me.cmb_ValorPadraoValorUnitarioIntentario)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 375)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1034, 24)
        Me.Panel12.TabIndex = 26
        Me.Panel12.Tag = "tag_dtsaida"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.lab_SubGrupo_Nao_Mostra_Inventario)
        Me.Panel11.Controls.Add(Me.txt_SubGrupo_Nao_Mostra_Inventario)
        Me.Panel11.Controls.Add(Me.Label75)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 351)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1034, 24)
        Me.Panel11.TabIndex = 25
        Me.Panel11.Tag = "tag_dtsaida"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.Label8)
        Me.Panel10.Controls.Add(Me.cmb_C170_Servicos)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 327)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1034, 24)
        Me.Panel10.TabIndex = 24
        Me.Panel10.Tag = "tag_dtsaida"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.Label7)
        Me.Panel9.Controls.Add(Me.cmb_D590_Gerar_ExtensaoCTB)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 303)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1034, 24)
        Me.Panel9.TabIndex = 23
        Me.Panel9.Tag = "tag_dtsaida"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Label5)
        Me.Panel8.Controls.Add(Me.cmb_C470_Gerar_ExtensaoCTB)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 279)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1034, 24)
        Me.Panel8.TabIndex = 22
        Me.Panel8.Tag = "tag_dtsaida"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Controls.Add(Me.cmb_C170_Gerar_ExtensaoCTB)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 255)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1034, 24)
        Me.Panel7.TabIndex = 21
        Me.Panel7.Tag = "tag_dtsaida"
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.Label22)
        Me.Panel23.Controls.Add(Me.cmb_C177_65)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 231)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1034, 24)
        Me.Panel23.TabIndex = 335
        Me.Panel23.Tag = "tag_dtsaida"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(142, 5)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(145, 13)
        Me.Label22.TabIndex = 180
        Me.Label22.Text = "Gerar C177 Notas Modelo 65"
        '
        'cmb_C177_65
        '
        Me.cmb_C177_65.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_C177_65.FormattingEnabled = True
        Me.cmb_C177_65.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_C177_65.Location = New System.Drawing.Point(294, 1)
        Me.cmb_C177_65.Name = "cmb_C177_65"
        Me.cmb_C177_65.Size = New System.Drawing.Size(60, 21)
        Me.cmb_C177_65.TabIndex = 8
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.Label23)
        Me.Panel24.Controls.Add(Me.cmb_C170_65)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 207)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(1034, 24)
        Me.Panel24.TabIndex = 334
        Me.Panel24.Tag = "tag_dtsaida"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(142, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(145, 13)
        Me.Label23.TabIndex = 180
        Me.Label23.Text = "Gerar C170 Notas Modelo 65"
        '
        'cmb_C170_65
        '
        Me.cmb_C170_65.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_C170_65.FormattingEnabled = True
        Me.cmb_C170_65.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_C170_65.Location = New System.Drawing.Point(294, 1)
        Me.cmb_C170_65.Name = "cmb_C170_65"
        Me.cmb_C170_65.Size = New System.Drawing.Size(60, 21)
        Me.cmb_C170_65.TabIndex = 8
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.Label19)
        Me.Panel20.Controls.Add(Me.cmb177)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 183)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1034, 24)
        Me.Panel20.TabIndex = 181
        Me.Panel20.Tag = "tag_dtsaida"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(142, 5)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(145, 13)
        Me.Label19.TabIndex = 180
        Me.Label19.Text = "Gerar C177 Notas Modelo 55"
        '
        'cmb177
        '
        Me.cmb177.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb177.FormattingEnabled = True
        Me.cmb177.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb177.Location = New System.Drawing.Point(294, 1)
        Me.cmb177.Name = "cmb177"
        Me.cmb177.Size = New System.Drawing.Size(60, 21)
        Me.cmb177.TabIndex = 8
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label16)
        Me.Panel6.Controls.Add(Me.cmb_C170)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 159)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1034, 24)
        Me.Panel6.TabIndex = 20
        Me.Panel6.Tag = "tag_dtsaida"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Controls.Add(Me.cmb_Gerar_C140)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 135)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1034, 24)
        Me.Panel5.TabIndex = 19
        Me.Panel5.Tag = "tag_dtsaida"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.cmb_C130)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 111)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1034, 24)
        Me.Panel4.TabIndex = 18
        Me.Panel4.Tag = "tag_dtsaida"
        '
        'pnlClassificacao
        '
        Me.pnlClassificacao.Controls.Add(Me.Label18)
        Me.pnlClassificacao.Controls.Add(Me.cmbClassificacaoEstabelecimento)
        Me.pnlClassificacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlClassificacao.Location = New System.Drawing.Point(0, 87)
        Me.pnlClassificacao.Name = "pnlClassificacao"
        Me.pnlClassificacao.Size = New System.Drawing.Size(1034, 24)
        Me.pnlClassificacao.TabIndex = 34
        Me.pnlClassificacao.Tag = "tag_dtsaida"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(118, 4)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(164, 13)
        Me.Label18.TabIndex = 332
        Me.Label18.Text = "Classificação do Estabelecimento"
        '
        'cmbClassificacaoEstabelecimento
        '
        Me.cmbClassificacaoEstabelecimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClassificacaoEstabelecimento.FormattingEnabled = True
        Me.cmbClassificacaoEstabelecimento.Items.AddRange(New Object() {"", "00 - Industrial - Transformação", "01 - Industrial - Beneficiamento", "02 - Industrial - Montagem", "03 - Industrial - Acondicionamento ou Reacondicionamento", "04 - Industrial - Renovação ou Recondicionamento", "05 - Equiparado a industrial - Por opção", "06 - Equiparado a industrial - Importação Direta", "07 - Equiparado a industrial - Por lei específica", "08 - Equiparado a industrial - Não enquadrado nos códigos 05, 06 ou 07", "09 - Outros"})
        Me.cmbClassificacaoEstabelecimento.Location = New System.Drawing.Point(294, 1)
        Me.cmbClassificacaoEstabelecimento.Name = "cmbClassificacaoEstabelecimento"
        Me.cmbClassificacaoEstabelecimento.Size = New System.Drawing.Size(353, 21)
        Me.cmbClassificacaoEstabelecimento.TabIndex = 331
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.cmb_Indicador_Atividade)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 63)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1034, 24)
        Me.Panel3.TabIndex = 17
        Me.Panel3.Tag = "tag_dtsaida"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.cmb_Perfil)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 40)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1034, 23)
        Me.Panel2.TabIndex = 16
        Me.Panel2.Tag = "tag_dtsaida"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lbl_Contador)
        Me.Panel1.Controls.Add(Me.btn_Contador)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Controls.Add(Me.txt_Contador)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1034, 40)
        Me.Panel1.TabIndex = 15
        Me.Panel1.Tag = "tag_dtsaida"
        '
        'lbl_Contador
        '
        Me.lbl_Contador.AutoSize = True
        Me.lbl_Contador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Contador.Location = New System.Drawing.Point(386, 20)
        Me.lbl_Contador.Name = "lbl_Contador"
        Me.lbl_Contador.Size = New System.Drawing.Size(68, 13)
        Me.lbl_Contador.TabIndex = 3
        Me.lbl_Contador.Text = "CONTADOR"
        '
        'btn_Contador
        '
        Me.btn_Contador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Contador.Location = New System.Drawing.Point(355, 16)
        Me.btn_Contador.Name = "btn_Contador"
        Me.btn_Contador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Contador.TabIndex = 2
        Me.btn_Contador.Text = "..."
        Me.btn_Contador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Contador.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(153, 22)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(134, 13)
        Me.Label38.TabIndex = 173
        Me.Label38.Text = "Contador Responsável"
        '
        'txt_Contador
        '
        Me.txt_Contador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contador.Location = New System.Drawing.Point(294, 17)
        Me.txt_Contador.Name = "txt_Contador"
        Me.txt_Contador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Contador.TabIndex = 1
        Me.txt_Contador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(360, 5)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(348, 13)
        Me.Label25.TabIndex = 333
        Me.Label25.Tag = ""
        Me.Label25.Text = "Não: Será gerado no registro 0460 / Sim: Será gerado no registro 0450"
        '
        'frm_Filial_Configuracoes_SPED
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1034, 724)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Filial_Configuracoes_SPED"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações SPED Fiscal "
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.pnlPrincipal.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnlClassificacao.ResumeLayout(False)
        Me.pnlClassificacao.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Perfil As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_Indicador_Atividade As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_C170 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmb_C170_Gerar_ExtensaoCTB As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmb_C130 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_C470_Gerar_ExtensaoCTB As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents txt_SubGrupo_Nao_Mostra_Inventario As System.Windows.Forms.TextBox
    Friend WithEvents lab_SubGrupo_Nao_Mostra_Inventario As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb_ValorPadraoValorUnitarioIntentario As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_D590_Gerar_ExtensaoCTB As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmb_C170_Servicos As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_Gerar_C140 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmb_D190_Integracao As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmb_Limitar_Observacao_C195 As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmb_Limitar_C110 As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmb_GerarBlocoK As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbGerarBlocoB As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbGerarRegistroK280 As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents pnlPrincipal As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Contador As System.Windows.Forms.Label
    Friend WithEvents btn_Contador As System.Windows.Forms.Button
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txt_Contador As System.Windows.Forms.TextBox
    Friend WithEvents pnlClassificacao As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmbClassificacaoEstabelecimento As System.Windows.Forms.ComboBox
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmb177 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmb_Gera_K200_K280_Bloco_K As System.Windows.Forms.ComboBox
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmbGerarBloco1601 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmb_Gera_C101_D101_integracao_fiscal As System.Windows.Forms.ComboBox
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cmb_C177_65 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmb_C170_65 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmbGerarMensagemPadrao0450 As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
End Class
