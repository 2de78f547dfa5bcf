<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Entidades_Dados_Adicionais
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Entidades_Dados_Adicionais))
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
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_ConsultaLicencaPoliciaFederal = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Produtos_Autorizados_Policia_Federal = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnProdutosAutorizadosExercito = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.txt_Motivo_Libera_Venda_PF = New System.Windows.Forms.TextBox()
        Me.txt_DtLibera_Venda_PF = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txt_DtProtocolo_PF = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.txt_DtLicenca_Exercito = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.txt_DtLicenca_PF = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txt_NrLicenca_Exercito = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txt_NrLicenca_PF = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btn_Instalacao_ANP = New System.Windows.Forms.Button()
        Me.btn_Registro_ANP = New System.Windows.Forms.Button()
        Me.txt_Instalacao_ANP = New System.Windows.Forms.TextBox()
        Me.lab_Instalacao_ANP = New System.Windows.Forms.Label()
        Me.txt_Registro_ANP = New System.Windows.Forms.TextBox()
        Me.lab_Registro_ANP = New System.Windows.Forms.Label()
        Me.cmb_Categoria_Estabelecimento = New System.Windows.Forms.ComboBox()
        Me.lab_Categoria_Estabelecimento = New System.Windows.Forms.Label()
        Me.txtDataLiberaVendaExercito = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDataProtocoloExercito = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDataValidadeLicencaExercito = New System.Windows.Forms.TextBox()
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
        Me.bar_Menu.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.stb_Usuarios.SuspendLayout
        Me.SuspendLayout
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Detalhamento, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(682, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"),System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Novo.Visible = false
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"),System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"),System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        Me.separador1.Visible = false
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"),System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.Visible = false
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"),System.Drawing.Image)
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
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"),System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"),System.Drawing.Image)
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
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"),System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"),System.Drawing.Image)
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
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"),System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ConsultaLicencaPoliciaFederal, Me.btn_Produtos_Autorizados_Policia_Federal, Me.btnProdutosAutorizadosExercito})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"),System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_ConsultaLicencaPoliciaFederal
        '
        Me.btn_ConsultaLicencaPoliciaFederal.Name = "btn_ConsultaLicencaPoliciaFederal"
        Me.btn_ConsultaLicencaPoliciaFederal.Size = New System.Drawing.Size(270, 22)
        Me.btn_ConsultaLicencaPoliciaFederal.Text = "Consulta Licença Policia Federal"
        '
        'btn_Produtos_Autorizados_Policia_Federal
        '
        Me.btn_Produtos_Autorizados_Policia_Federal.Name = "btn_Produtos_Autorizados_Policia_Federal"
        Me.btn_Produtos_Autorizados_Policia_Federal.Size = New System.Drawing.Size(270, 22)
        Me.btn_Produtos_Autorizados_Policia_Federal.Text = "Produtos Autorizados Polícia Federal "
        '
        'btnProdutosAutorizadosExercito
        '
        Me.btnProdutosAutorizadosExercito.Name = "btnProdutosAutorizadosExercito"
        Me.btnProdutosAutorizadosExercito.Size = New System.Drawing.Size(270, 22)
        Me.btnProdutosAutorizadosExercito.Text = "Produtos Autorizados Exército"
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"),System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = true
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(197, 15)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 81
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label6.Location = New System.Drawing.Point(148, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 201
        Me.Label6.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = true
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(209, 56)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 202
        Me.lbl_Cod.Text = "00000"
        '
        'Label76
        '
        Me.Label76.AutoSize = true
        Me.Label76.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label76.Location = New System.Drawing.Point(93, 277)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(88, 13)
        Me.Label76.TabIndex = 216
        Me.Label76.Text = "Motivo Liberação"
        '
        'txt_Motivo_Libera_Venda_PF
        '
        Me.txt_Motivo_Libera_Venda_PF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_Motivo_Libera_Venda_PF.Location = New System.Drawing.Point(200, 271)
        Me.txt_Motivo_Libera_Venda_PF.Name = "txt_Motivo_Libera_Venda_PF"
        Me.txt_Motivo_Libera_Venda_PF.Size = New System.Drawing.Size(335, 21)
        Me.txt_Motivo_Libera_Venda_PF.TabIndex = 9
        '
        'txt_DtLibera_Venda_PF
        '
        Me.txt_DtLibera_Venda_PF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_DtLibera_Venda_PF.Location = New System.Drawing.Point(200, 121)
        Me.txt_DtLibera_Venda_PF.Name = "txt_DtLibera_Venda_PF"
        Me.txt_DtLibera_Venda_PF.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtLibera_Venda_PF.TabIndex = 3
        Me.txt_DtLibera_Venda_PF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label75
        '
        Me.Label75.AutoSize = true
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label75.Location = New System.Drawing.Point(23, 127)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(158, 13)
        Me.Label75.TabIndex = 214
        Me.Label75.Text = "Dt. Libera Venda Polícia Federal"
        '
        'txt_DtProtocolo_PF
        '
        Me.txt_DtProtocolo_PF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_DtProtocolo_PF.Location = New System.Drawing.Point(200, 96)
        Me.txt_DtProtocolo_PF.Name = "txt_DtProtocolo_PF"
        Me.txt_DtProtocolo_PF.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtProtocolo_PF.TabIndex = 2
        Me.txt_DtProtocolo_PF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label74
        '
        Me.Label74.AutoSize = true
        Me.Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label74.Location = New System.Drawing.Point(40, 102)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(141, 13)
        Me.Label74.TabIndex = 212
        Me.Label74.Text = "Dt. Protocolo Polícia Federal"
        '
        'txt_DtLicenca_Exercito
        '
        Me.txt_DtLicenca_Exercito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_DtLicenca_Exercito.Location = New System.Drawing.Point(200, 171)
        Me.txt_DtLicenca_Exercito.Name = "txt_DtLicenca_Exercito"
        Me.txt_DtLicenca_Exercito.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtLicenca_Exercito.TabIndex = 5
        Me.txt_DtLicenca_Exercito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label73
        '
        Me.Label73.AutoSize = true
        Me.Label73.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label73.Location = New System.Drawing.Point(79, 177)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(102, 13)
        Me.Label73.TabIndex = 210
        Me.Label73.Text = "Dt. Licença Exército"
        '
        'txt_DtLicenca_PF
        '
        Me.txt_DtLicenca_PF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_DtLicenca_PF.Location = New System.Drawing.Point(200, 71)
        Me.txt_DtLicenca_PF.Name = "txt_DtLicenca_PF"
        Me.txt_DtLicenca_PF.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtLicenca_PF.TabIndex = 1
        Me.txt_DtLicenca_PF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label72
        '
        Me.Label72.AutoSize = true
        Me.Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label72.Location = New System.Drawing.Point(7, 77)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(174, 13)
        Me.Label72.TabIndex = 208
        Me.Label72.Text = "Dt. Validade Licença Polícia Federal"
        '
        'Label71
        '
        Me.Label71.AutoSize = true
        Me.Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label71.Location = New System.Drawing.Point(97, 152)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(84, 13)
        Me.Label71.TabIndex = 206
        Me.Label71.Text = "Licença Exército"
        '
        'txt_NrLicenca_Exercito
        '
        Me.txt_NrLicenca_Exercito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_NrLicenca_Exercito.Location = New System.Drawing.Point(200, 146)
        Me.txt_NrLicenca_Exercito.Name = "txt_NrLicenca_Exercito"
        Me.txt_NrLicenca_Exercito.Size = New System.Drawing.Size(335, 21)
        Me.txt_NrLicenca_Exercito.TabIndex = 4
        '
        'Label62
        '
        Me.Label62.AutoSize = true
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label62.Location = New System.Drawing.Point(68, 52)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(113, 13)
        Me.Label62.TabIndex = 204
        Me.Label62.Text = "Licença Polícia Federal"
        '
        'txt_NrLicenca_PF
        '
        Me.txt_NrLicenca_PF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_NrLicenca_PF.Location = New System.Drawing.Point(200, 46)
        Me.txt_NrLicenca_PF.Name = "txt_NrLicenca_PF"
        Me.txt_NrLicenca_PF.Size = New System.Drawing.Size(335, 21)
        Me.txt_NrLicenca_PF.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btn_Instalacao_ANP)
        Me.GroupBox1.Controls.Add(Me.btn_Registro_ANP)
        Me.GroupBox1.Controls.Add(Me.txt_Instalacao_ANP)
        Me.GroupBox1.Controls.Add(Me.lab_Instalacao_ANP)
        Me.GroupBox1.Controls.Add(Me.txt_Registro_ANP)
        Me.GroupBox1.Controls.Add(Me.lab_Registro_ANP)
        Me.GroupBox1.Controls.Add(Me.cmb_Categoria_Estabelecimento)
        Me.GroupBox1.Controls.Add(Me.lab_Categoria_Estabelecimento)
        Me.GroupBox1.Controls.Add(Me.txt_NrLicenca_PF)
        Me.GroupBox1.Controls.Add(Me.Label76)
        Me.GroupBox1.Controls.Add(Me.lbl_Entidade)
        Me.GroupBox1.Controls.Add(Me.txt_Motivo_Libera_Venda_PF)
        Me.GroupBox1.Controls.Add(Me.Label62)
        Me.GroupBox1.Controls.Add(Me.txtDataLiberaVendaExercito)
        Me.GroupBox1.Controls.Add(Me.txt_DtLibera_Venda_PF)
        Me.GroupBox1.Controls.Add(Me.txt_NrLicenca_Exercito)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label75)
        Me.GroupBox1.Controls.Add(Me.txtDataProtocoloExercito)
        Me.GroupBox1.Controls.Add(Me.Label71)
        Me.GroupBox1.Controls.Add(Me.txt_DtProtocolo_PF)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label72)
        Me.GroupBox1.Controls.Add(Me.Label74)
        Me.GroupBox1.Controls.Add(Me.txt_DtLicenca_PF)
        Me.GroupBox1.Controls.Add(Me.txtDataValidadeLicencaExercito)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txt_DtLicenca_Exercito)
        Me.GroupBox1.Controls.Add(Me.Label73)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 78)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(658, 376)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = " Dados Adicionais"
        '
        'btn_Instalacao_ANP
        '
        Me.btn_Instalacao_ANP.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_Instalacao_ANP.Location = New System.Drawing.Point(287, 346)
        Me.btn_Instalacao_ANP.Name = "btn_Instalacao_ANP"
        Me.btn_Instalacao_ANP.Size = New System.Drawing.Size(25, 23)
        Me.btn_Instalacao_ANP.TabIndex = 14
        Me.btn_Instalacao_ANP.Text = "..."
        Me.btn_Instalacao_ANP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Instalacao_ANP.UseVisualStyleBackColor = true
        '
        'btn_Registro_ANP
        '
        Me.btn_Registro_ANP.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_Registro_ANP.Location = New System.Drawing.Point(287, 322)
        Me.btn_Registro_ANP.Name = "btn_Registro_ANP"
        Me.btn_Registro_ANP.Size = New System.Drawing.Size(25, 23)
        Me.btn_Registro_ANP.TabIndex = 12
        Me.btn_Registro_ANP.Text = "..."
        Me.btn_Registro_ANP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Registro_ANP.UseVisualStyleBackColor = true
        '
        'txt_Instalacao_ANP
        '
        Me.txt_Instalacao_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_Instalacao_ANP.Location = New System.Drawing.Point(200, 346)
        Me.txt_Instalacao_ANP.Name = "txt_Instalacao_ANP"
        Me.txt_Instalacao_ANP.Size = New System.Drawing.Size(86, 21)
        Me.txt_Instalacao_ANP.TabIndex = 13
        '
        'lab_Instalacao_ANP
        '
        Me.lab_Instalacao_ANP.AutoSize = true
        Me.lab_Instalacao_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lab_Instalacao_ANP.Location = New System.Drawing.Point(25, 352)
        Me.lab_Instalacao_ANP.Name = "lab_Instalacao_ANP"
        Me.lab_Instalacao_ANP.Size = New System.Drawing.Size(156, 13)
        Me.lab_Instalacao_ANP.TabIndex = 222
        Me.lab_Instalacao_ANP.Text = "Número Instalação ANP/I-SIMP"
        '
        'txt_Registro_ANP
        '
        Me.txt_Registro_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_Registro_ANP.Location = New System.Drawing.Point(200, 321)
        Me.txt_Registro_ANP.Name = "txt_Registro_ANP"
        Me.txt_Registro_ANP.Size = New System.Drawing.Size(86, 21)
        Me.txt_Registro_ANP.TabIndex = 11
        '
        'lab_Registro_ANP
        '
        Me.lab_Registro_ANP.AutoSize = true
        Me.lab_Registro_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lab_Registro_ANP.Location = New System.Drawing.Point(35, 327)
        Me.lab_Registro_ANP.Name = "lab_Registro_ANP"
        Me.lab_Registro_ANP.Size = New System.Drawing.Size(146, 13)
        Me.lab_Registro_ANP.TabIndex = 220
        Me.lab_Registro_ANP.Text = "Número Registro ANP/I-SIMP"
        '
        'cmb_Categoria_Estabelecimento
        '
        Me.cmb_Categoria_Estabelecimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Categoria_Estabelecimento.FormattingEnabled = true
        Me.cmb_Categoria_Estabelecimento.Items.AddRange(New Object() {"", "ARM - Armazenador", "CNF - Consumidor Final", "CPQ - Central Petroquímica", "DIS - Distribuidor", "FOR - Formulador", "IMP - Importador", "PRV - Posto Varejista", "REF - Refinaria", "TRR - Transportador e Revendedor Retalhista", "USI - Usina", "VGL - Varejista de GLP"})
        Me.cmb_Categoria_Estabelecimento.Location = New System.Drawing.Point(200, 296)
        Me.cmb_Categoria_Estabelecimento.Name = "cmb_Categoria_Estabelecimento"
        Me.cmb_Categoria_Estabelecimento.Size = New System.Drawing.Size(335, 21)
        Me.cmb_Categoria_Estabelecimento.TabIndex = 10
        '
        'lab_Categoria_Estabelecimento
        '
        Me.lab_Categoria_Estabelecimento.AutoSize = true
        Me.lab_Categoria_Estabelecimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lab_Categoria_Estabelecimento.Location = New System.Drawing.Point(9, 302)
        Me.lab_Categoria_Estabelecimento.Name = "lab_Categoria_Estabelecimento"
        Me.lab_Categoria_Estabelecimento.Size = New System.Drawing.Size(172, 13)
        Me.lab_Categoria_Estabelecimento.TabIndex = 218
        Me.lab_Categoria_Estabelecimento.Text = "Categoria Estabelecimento SCANC"
        '
        'txtDataLiberaVendaExercito
        '
        Me.txtDataLiberaVendaExercito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtDataLiberaVendaExercito.Location = New System.Drawing.Point(200, 246)
        Me.txtDataLiberaVendaExercito.Name = "txtDataLiberaVendaExercito"
        Me.txtDataLiberaVendaExercito.Size = New System.Drawing.Size(85, 21)
        Me.txtDataLiberaVendaExercito.TabIndex = 8
        Me.txtDataLiberaVendaExercito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(52, 252)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(129, 13)
        Me.Label3.TabIndex = 214
        Me.Label3.Text = "Dt. Libera Venda Exército"
        '
        'txtDataProtocoloExercito
        '
        Me.txtDataProtocoloExercito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtDataProtocoloExercito.Location = New System.Drawing.Point(200, 221)
        Me.txtDataProtocoloExercito.Name = "txtDataProtocoloExercito"
        Me.txtDataProtocoloExercito.Size = New System.Drawing.Size(85, 21)
        Me.txtDataProtocoloExercito.TabIndex = 7
        Me.txtDataProtocoloExercito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(69, 227)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 13)
        Me.Label2.TabIndex = 212
        Me.Label2.Text = "Dt. Protocolo Exército"
        '
        'txtDataValidadeLicencaExercito
        '
        Me.txtDataValidadeLicencaExercito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtDataValidadeLicencaExercito.Location = New System.Drawing.Point(200, 196)
        Me.txtDataValidadeLicencaExercito.Name = "txtDataValidadeLicencaExercito"
        Me.txtDataValidadeLicencaExercito.Size = New System.Drawing.Size(85, 21)
        Me.txtDataValidadeLicencaExercito.TabIndex = 6
        Me.txtDataValidadeLicencaExercito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(36, 202)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(145, 13)
        Me.Label1.TabIndex = 210
        Me.Label1.Text = "Dt. Validade Licença Exército"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(682, 22)
        Me.stb_Usuarios.TabIndex = 203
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
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 13)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'frm_Entidades_Dados_Adicionais
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 466)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.KeyPreview = true
        Me.Name = "frm_Entidades_Dados_Adicionais"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dados Adicionais Entidades"
        Me.bar_Menu.ResumeLayout(false)
        Me.bar_Menu.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.stb_Usuarios.ResumeLayout(false)
        Me.stb_Usuarios.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Novo As ToolStripButton
    Friend WithEvents btn_Editar As ToolStripButton
    Friend WithEvents btn_Excluir As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents btn_Pesquisar As ToolStripButton
    Friend WithEvents btn_Imprimir As ToolStripButton
    Friend WithEvents separador2 As ToolStripSeparator
    Friend WithEvents btn_Salvar As ToolStripButton
    Friend WithEvents btn_Cancelar As ToolStripButton
    Friend WithEvents separador3 As ToolStripSeparator
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents lbl_Entidade As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lbl_Cod As Label
    Friend WithEvents Label76 As Label
    Friend WithEvents txt_Motivo_Libera_Venda_PF As TextBox
    Friend WithEvents txt_DtLibera_Venda_PF As TextBox
    Friend WithEvents Label75 As Label
    Friend WithEvents txt_DtProtocolo_PF As TextBox
    Friend WithEvents Label74 As Label
    Friend WithEvents txt_DtLicenca_Exercito As TextBox
    Friend WithEvents Label73 As Label
    Friend WithEvents txt_DtLicenca_PF As TextBox
    Friend WithEvents Label72 As Label
    Friend WithEvents Label71 As Label
    Friend WithEvents txt_NrLicenca_Exercito As TextBox
    Friend WithEvents Label62 As Label
    Friend WithEvents txt_NrLicenca_PF As TextBox
    Friend WithEvents btn_Detalhamento As ToolStripDropDownButton
    Friend WithEvents btn_ConsultaLicencaPoliciaFederal As ToolStripMenuItem
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents cmb_Categoria_Estabelecimento As ComboBox
    Friend WithEvents lab_Categoria_Estabelecimento As Label
    Friend WithEvents txt_Registro_ANP As TextBox
    Friend WithEvents lab_Registro_ANP As Label
    Friend WithEvents txt_Instalacao_ANP As TextBox
    Friend WithEvents lab_Instalacao_ANP As Label
    Friend WithEvents btn_Instalacao_ANP As Button
    Friend WithEvents btn_Registro_ANP As Button
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents btn_Produtos_Autorizados_Policia_Federal As ToolStripMenuItem
    Friend WithEvents txtDataValidadeLicencaExercito As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnProdutosAutorizadosExercito As ToolStripMenuItem
    Friend WithEvents txtDataLiberaVendaExercito As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDataProtocoloExercito As TextBox
    Friend WithEvents Label2 As Label
End Class
