<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMateriaisEcommerce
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMateriaisEcommerce))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnImagens = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.lblMaterial = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCodigoMaterial = New System.Windows.Forms.TextBox()
        Me.pnlInformacoes = New System.Windows.Forms.Panel()
        Me.lblTabelaPreco = New System.Windows.Forms.Label()
        Me.btnTabelaPreco = New System.Windows.Forms.Button()
        Me.txtTabelaPreco = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlBarraDescricaoEcommerce = New System.Windows.Forms.Panel()
        Me.cmbDescricaoBloco = New System.Windows.Forms.ComboBox()
        Me.cmbDescricaoTamanho = New System.Windows.Forms.ComboBox()
        Me.btnDescricaoNegrito = New System.Windows.Forms.Button()
        Me.btnDescricaoItalico = New System.Windows.Forms.Button()
        Me.btnDescricaoSublinhado = New System.Windows.Forms.Button()
        Me.btnDescricaoTachado = New System.Windows.Forms.Button()
        Me.btnDescricaoCorTexto = New System.Windows.Forms.Button()
        Me.btnDescricaoAlinharEsquerda = New System.Windows.Forms.Button()
        Me.btnDescricaoAlinharCentro = New System.Windows.Forms.Button()
        Me.btnDescricaoAlinharDireita = New System.Windows.Forms.Button()
        Me.btnDescricaoJustificar = New System.Windows.Forms.Button()
        Me.btnDescricaoListaNaoOrdenada = New System.Windows.Forms.Button()
        Me.btnDescricaoListaOrdenada = New System.Windows.Forms.Button()
        Me.btnDescricaoAumentarRecuo = New System.Windows.Forms.Button()
        Me.btnDescricaoDiminuirRecuo = New System.Windows.Forms.Button()
        Me.pnlDescricaoEcommerce = New System.Windows.Forms.Panel()
        Me.wbDescricaoEcommerce = New System.Windows.Forms.WebBrowser()
        Me.pnlRedimensionarDescricao = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSKU = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbxDestaque = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbxBloqueado = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbxIntegrarEcommerce = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cbxUsado = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cbxRemovido = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtPeso = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtMPN = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtProfundidade = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtLargura = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtUrlYoutube = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtUrlEcomerrce = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCodigoMaterialEcommerce = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.txtAltura = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.pnlInformacoes.SuspendLayout()
        Me.pnlBarraDescricaoEcommerce.SuspendLayout()
        Me.pnlDescricaoEcommerce.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnEditar, Me.separador1, Me.btnSalvar, Me.btnCancelar, Me.ToolStripSeparator2, Me.btn_Detalhamento, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.separador4, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(800, 25)
        Me.bar_Menu.TabIndex = 257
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
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnImagens})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btnImagens
        '
        Me.btnImagens.Name = "btnImagens"
        Me.btnImagens.Size = New System.Drawing.Size(119, 22)
        Me.btnImagens.Text = "Imagens"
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
        'gpxCabecalho
        '
        Me.gpxCabecalho.Controls.Add(Me.lblMaterial)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Controls.Add(Me.txtCodigoMaterial)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(800, 49)
        Me.gpxCabecalho.TabIndex = 265
        Me.gpxCabecalho.TabStop = False
        '
        'lblMaterial
        '
        Me.lblMaterial.AutoSize = True
        Me.lblMaterial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaterial.Location = New System.Drawing.Point(240, 19)
        Me.lblMaterial.Name = "lblMaterial"
        Me.lblMaterial.Size = New System.Drawing.Size(129, 13)
        Me.lblMaterial.TabIndex = 70
        Me.lblMaterial.Tag = "DS_MATERIAL"
        Me.lblMaterial.Text = "Descrição do Material"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(73, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Material"
        '
        'txtCodigoMaterial
        '
        Me.txtCodigoMaterial.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodigoMaterial.Enabled = False
        Me.txtCodigoMaterial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoMaterial.Location = New System.Drawing.Point(144, 14)
        Me.txtCodigoMaterial.Name = "txtCodigoMaterial"
        Me.txtCodigoMaterial.Size = New System.Drawing.Size(90, 21)
        Me.txtCodigoMaterial.TabIndex = 1
        Me.txtCodigoMaterial.Tag = "CD_MATERIAL"
        Me.txtCodigoMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlInformacoes
        '
        Me.pnlInformacoes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlInformacoes.AutoScroll = True
        Me.pnlInformacoes.Controls.Add(Me.lblTabelaPreco)
        Me.pnlInformacoes.Controls.Add(Me.btnTabelaPreco)
        Me.pnlInformacoes.Controls.Add(Me.txtTabelaPreco)
        Me.pnlInformacoes.Controls.Add(Me.Label10)
        Me.pnlInformacoes.Controls.Add(Me.pnlBarraDescricaoEcommerce)
        Me.pnlInformacoes.Controls.Add(Me.pnlDescricaoEcommerce)
        Me.pnlInformacoes.Controls.Add(Me.pnlRedimensionarDescricao)
        Me.pnlInformacoes.Controls.Add(Me.Label5)
        Me.pnlInformacoes.Controls.Add(Me.txtSKU)
        Me.pnlInformacoes.Controls.Add(Me.Label2)
        Me.pnlInformacoes.Controls.Add(Me.cbxDestaque)
        Me.pnlInformacoes.Controls.Add(Me.Label11)
        Me.pnlInformacoes.Controls.Add(Me.cbxBloqueado)
        Me.pnlInformacoes.Controls.Add(Me.Label9)
        Me.pnlInformacoes.Controls.Add(Me.cbxIntegrarEcommerce)
        Me.pnlInformacoes.Controls.Add(Me.Label18)
        Me.pnlInformacoes.Controls.Add(Me.cbxUsado)
        Me.pnlInformacoes.Controls.Add(Me.Label17)
        Me.pnlInformacoes.Controls.Add(Me.cbxRemovido)
        Me.pnlInformacoes.Controls.Add(Me.Label16)
        Me.pnlInformacoes.Controls.Add(Me.txtPeso)
        Me.pnlInformacoes.Controls.Add(Me.Label15)
        Me.pnlInformacoes.Controls.Add(Me.txtMPN)
        Me.pnlInformacoes.Controls.Add(Me.Label14)
        Me.pnlInformacoes.Controls.Add(Me.txtProfundidade)
        Me.pnlInformacoes.Controls.Add(Me.Label13)
        Me.pnlInformacoes.Controls.Add(Me.txtLargura)
        Me.pnlInformacoes.Controls.Add(Me.Label12)
        Me.pnlInformacoes.Controls.Add(Me.txtUrlYoutube)
        Me.pnlInformacoes.Controls.Add(Me.Label8)
        Me.pnlInformacoes.Controls.Add(Me.txtUrlEcomerrce)
        Me.pnlInformacoes.Controls.Add(Me.Label6)
        Me.pnlInformacoes.Controls.Add(Me.Label3)
        Me.pnlInformacoes.Controls.Add(Me.txtCodigoMaterialEcommerce)
        Me.pnlInformacoes.Controls.Add(Me.Label1)
        Me.pnlInformacoes.Controls.Add(Me.txtCodigo)
        Me.pnlInformacoes.Controls.Add(Me.txtAltura)
        Me.pnlInformacoes.Controls.Add(Me.Label4)
        Me.pnlInformacoes.Location = New System.Drawing.Point(0, 77)
        Me.pnlInformacoes.Name = "pnlInformacoes"
        Me.pnlInformacoes.Size = New System.Drawing.Size(800, 473)
        Me.pnlInformacoes.TabIndex = 266
        '
        'lblTabelaPreco
        '
        Me.lblTabelaPreco.AutoSize = True
        Me.lblTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaPreco.Location = New System.Drawing.Point(263, 461)
        Me.lblTabelaPreco.Name = "lblTabelaPreco"
        Me.lblTabelaPreco.Size = New System.Drawing.Size(88, 13)
        Me.lblTabelaPreco.TabIndex = 411
        Me.lblTabelaPreco.Tag = "DS_TABELA_PRECO"
        Me.lblTabelaPreco.Text = "TABELA PREÇO"
        '
        'btnTabelaPreco
        '
        Me.btnTabelaPreco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaPreco.Location = New System.Drawing.Point(235, 456)
        Me.btnTabelaPreco.Name = "btnTabelaPreco"
        Me.btnTabelaPreco.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaPreco.TabIndex = 410
        Me.btnTabelaPreco.TabStop = False
        Me.btnTabelaPreco.Text = "..."
        Me.btnTabelaPreco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaPreco.UseVisualStyleBackColor = True
        '
        'txtTabelaPreco
        '
        Me.txtTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtTabelaPreco.Location = New System.Drawing.Point(144, 457)
        Me.txtTabelaPreco.MaxLength = 200
        Me.txtTabelaPreco.Name = "txtTabelaPreco"
        Me.txtTabelaPreco.Size = New System.Drawing.Size(90, 21)
        Me.txtTabelaPreco.TabIndex = 408
        Me.txtTabelaPreco.Tag = "CD_TABELA_PRECO"
        Me.txtTabelaPreco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label10.Location = New System.Drawing.Point(41, 460)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 13)
        Me.Label10.TabIndex = 409
        Me.Label10.Text = "Tabela de Preço"
        '
        'pnlBarraDescricaoEcommerce
        '
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.cmbDescricaoBloco)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.cmbDescricaoTamanho)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoNegrito)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoItalico)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoSublinhado)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoTachado)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoCorTexto)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoAlinharEsquerda)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoAlinharCentro)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoAlinharDireita)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoJustificar)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoListaNaoOrdenada)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoListaOrdenada)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoAumentarRecuo)
        Me.pnlBarraDescricaoEcommerce.Controls.Add(Me.btnDescricaoDiminuirRecuo)
        Me.pnlBarraDescricaoEcommerce.Location = New System.Drawing.Point(144, 100)
        Me.pnlBarraDescricaoEcommerce.Name = "pnlBarraDescricaoEcommerce"
        Me.pnlBarraDescricaoEcommerce.Size = New System.Drawing.Size(644, 48)
        Me.pnlBarraDescricaoEcommerce.TabIndex = 406
        '
        'cmbDescricaoBloco
        '
        Me.cmbDescricaoBloco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDescricaoBloco.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbDescricaoBloco.FormattingEnabled = True
        Me.cmbDescricaoBloco.Items.AddRange(New Object() {"Estilo", "Normal", "Título 1", "Título 2", "Título 3"})
        Me.cmbDescricaoBloco.Location = New System.Drawing.Point(0, 1)
        Me.cmbDescricaoBloco.Name = "cmbDescricaoBloco"
        Me.cmbDescricaoBloco.Size = New System.Drawing.Size(92, 21)
        Me.cmbDescricaoBloco.TabIndex = 700
        '
        'cmbDescricaoTamanho
        '
        Me.cmbDescricaoTamanho.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDescricaoTamanho.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbDescricaoTamanho.FormattingEnabled = True
        Me.cmbDescricaoTamanho.Items.AddRange(New Object() {"Tamanho", "1", "2", "3", "4", "5", "6", "7"})
        Me.cmbDescricaoTamanho.Location = New System.Drawing.Point(96, 1)
        Me.cmbDescricaoTamanho.Name = "cmbDescricaoTamanho"
        Me.cmbDescricaoTamanho.Size = New System.Drawing.Size(64, 21)
        Me.cmbDescricaoTamanho.TabIndex = 701
        '
        'btnDescricaoNegrito
        '
        Me.btnDescricaoNegrito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnDescricaoNegrito.Location = New System.Drawing.Point(164, 1)
        Me.btnDescricaoNegrito.Name = "btnDescricaoNegrito"
        Me.btnDescricaoNegrito.Size = New System.Drawing.Size(26, 22)
        Me.btnDescricaoNegrito.TabIndex = 702
        Me.btnDescricaoNegrito.Text = "N"
        Me.btnDescricaoNegrito.UseVisualStyleBackColor = True
        '
        'btnDescricaoItalico
        '
        Me.btnDescricaoItalico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.btnDescricaoItalico.Location = New System.Drawing.Point(192, 1)
        Me.btnDescricaoItalico.Name = "btnDescricaoItalico"
        Me.btnDescricaoItalico.Size = New System.Drawing.Size(26, 22)
        Me.btnDescricaoItalico.TabIndex = 703
        Me.btnDescricaoItalico.Text = "I"
        Me.btnDescricaoItalico.UseVisualStyleBackColor = True
        '
        'btnDescricaoSublinhado
        '
        Me.btnDescricaoSublinhado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline)
        Me.btnDescricaoSublinhado.Location = New System.Drawing.Point(220, 1)
        Me.btnDescricaoSublinhado.Name = "btnDescricaoSublinhado"
        Me.btnDescricaoSublinhado.Size = New System.Drawing.Size(26, 22)
        Me.btnDescricaoSublinhado.TabIndex = 704
        Me.btnDescricaoSublinhado.Text = "S"
        Me.btnDescricaoSublinhado.UseVisualStyleBackColor = True
        '
        'btnDescricaoTachado
        '
        Me.btnDescricaoTachado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Strikeout)
        Me.btnDescricaoTachado.Location = New System.Drawing.Point(248, 1)
        Me.btnDescricaoTachado.Name = "btnDescricaoTachado"
        Me.btnDescricaoTachado.Size = New System.Drawing.Size(36, 22)
        Me.btnDescricaoTachado.TabIndex = 705
        Me.btnDescricaoTachado.Text = "ABC"
        Me.btnDescricaoTachado.UseVisualStyleBackColor = True
        '
        'btnDescricaoCorTexto
        '
        Me.btnDescricaoCorTexto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnDescricaoCorTexto.Location = New System.Drawing.Point(288, 1)
        Me.btnDescricaoCorTexto.Name = "btnDescricaoCorTexto"
        Me.btnDescricaoCorTexto.Size = New System.Drawing.Size(40, 22)
        Me.btnDescricaoCorTexto.TabIndex = 706
        Me.btnDescricaoCorTexto.Text = "Cor"
        Me.btnDescricaoCorTexto.UseVisualStyleBackColor = True
        '
        'btnDescricaoAlinharEsquerda
        '
        Me.btnDescricaoAlinharEsquerda.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnDescricaoAlinharEsquerda.Location = New System.Drawing.Point(0, 25)
        Me.btnDescricaoAlinharEsquerda.Name = "btnDescricaoAlinharEsquerda"
        Me.btnDescricaoAlinharEsquerda.Size = New System.Drawing.Size(26, 22)
        Me.btnDescricaoAlinharEsquerda.TabIndex = 707
        Me.btnDescricaoAlinharEsquerda.Text = ""
        Me.btnDescricaoAlinharEsquerda.UseVisualStyleBackColor = True
        '
        'btnDescricaoAlinharCentro
        '
        Me.btnDescricaoAlinharCentro.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnDescricaoAlinharCentro.Location = New System.Drawing.Point(28, 25)
        Me.btnDescricaoAlinharCentro.Name = "btnDescricaoAlinharCentro"
        Me.btnDescricaoAlinharCentro.Size = New System.Drawing.Size(26, 22)
        Me.btnDescricaoAlinharCentro.TabIndex = 708
        Me.btnDescricaoAlinharCentro.Text = ""
        Me.btnDescricaoAlinharCentro.UseVisualStyleBackColor = True
        '
        'btnDescricaoAlinharDireita
        '
        Me.btnDescricaoAlinharDireita.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnDescricaoAlinharDireita.Location = New System.Drawing.Point(56, 25)
        Me.btnDescricaoAlinharDireita.Name = "btnDescricaoAlinharDireita"
        Me.btnDescricaoAlinharDireita.Size = New System.Drawing.Size(26, 22)
        Me.btnDescricaoAlinharDireita.TabIndex = 709
        Me.btnDescricaoAlinharDireita.Text = ""
        Me.btnDescricaoAlinharDireita.UseVisualStyleBackColor = True
        '
        'btnDescricaoJustificar
        '
        Me.btnDescricaoJustificar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnDescricaoJustificar.Location = New System.Drawing.Point(84, 25)
        Me.btnDescricaoJustificar.Name = "btnDescricaoJustificar"
        Me.btnDescricaoJustificar.Size = New System.Drawing.Size(26, 22)
        Me.btnDescricaoJustificar.TabIndex = 710
        Me.btnDescricaoJustificar.Text = ""
        Me.btnDescricaoJustificar.UseVisualStyleBackColor = True
        '
        'btnDescricaoListaNaoOrdenada
        '
        Me.btnDescricaoListaNaoOrdenada.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnDescricaoListaNaoOrdenada.Location = New System.Drawing.Point(118, 25)
        Me.btnDescricaoListaNaoOrdenada.Name = "btnDescricaoListaNaoOrdenada"
        Me.btnDescricaoListaNaoOrdenada.Size = New System.Drawing.Size(26, 22)
        Me.btnDescricaoListaNaoOrdenada.TabIndex = 711
        Me.btnDescricaoListaNaoOrdenada.Text = "•"
        Me.btnDescricaoListaNaoOrdenada.UseVisualStyleBackColor = True
        '
        'btnDescricaoListaOrdenada
        '
        Me.btnDescricaoListaOrdenada.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnDescricaoListaOrdenada.Location = New System.Drawing.Point(146, 25)
        Me.btnDescricaoListaOrdenada.Name = "btnDescricaoListaOrdenada"
        Me.btnDescricaoListaOrdenada.Size = New System.Drawing.Size(26, 22)
        Me.btnDescricaoListaOrdenada.TabIndex = 712
        Me.btnDescricaoListaOrdenada.Text = "1."
        Me.btnDescricaoListaOrdenada.UseVisualStyleBackColor = True
        '
        'btnDescricaoAumentarRecuo
        '
        Me.btnDescricaoAumentarRecuo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnDescricaoAumentarRecuo.Location = New System.Drawing.Point(180, 25)
        Me.btnDescricaoAumentarRecuo.Name = "btnDescricaoAumentarRecuo"
        Me.btnDescricaoAumentarRecuo.Size = New System.Drawing.Size(26, 22)
        Me.btnDescricaoAumentarRecuo.TabIndex = 713
        Me.btnDescricaoAumentarRecuo.Text = ">>"
        Me.btnDescricaoAumentarRecuo.UseVisualStyleBackColor = True
        '
        'btnDescricaoDiminuirRecuo
        '
        Me.btnDescricaoDiminuirRecuo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnDescricaoDiminuirRecuo.Location = New System.Drawing.Point(208, 25)
        Me.btnDescricaoDiminuirRecuo.Name = "btnDescricaoDiminuirRecuo"
        Me.btnDescricaoDiminuirRecuo.Size = New System.Drawing.Size(26, 22)
        Me.btnDescricaoDiminuirRecuo.TabIndex = 714
        Me.btnDescricaoDiminuirRecuo.Text = "<<"
        Me.btnDescricaoDiminuirRecuo.UseVisualStyleBackColor = True
        '
        'pnlDescricaoEcommerce
        '
        Me.pnlDescricaoEcommerce.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDescricaoEcommerce.Controls.Add(Me.wbDescricaoEcommerce)
        Me.pnlDescricaoEcommerce.Location = New System.Drawing.Point(144, 148)
        Me.pnlDescricaoEcommerce.Name = "pnlDescricaoEcommerce"
        Me.pnlDescricaoEcommerce.Size = New System.Drawing.Size(644, 147)
        Me.pnlDescricaoEcommerce.TabIndex = 407
        '
        'pnlRedimensionarDescricao
        '
        Me.pnlRedimensionarDescricao.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.pnlRedimensionarDescricao.Location = New System.Drawing.Point(772, 295)
        Me.pnlRedimensionarDescricao.Name = "pnlRedimensionarDescricao"
        Me.pnlRedimensionarDescricao.Size = New System.Drawing.Size(16, 16)
        Me.pnlRedimensionarDescricao.TabIndex = 409
        '
        'wbDescricaoEcommerce
        '
        Me.wbDescricaoEcommerce.AllowWebBrowserDrop = False
        Me.wbDescricaoEcommerce.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbDescricaoEcommerce.IsWebBrowserContextMenuEnabled = False
        Me.wbDescricaoEcommerce.Location = New System.Drawing.Point(0, 0)
        Me.wbDescricaoEcommerce.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbDescricaoEcommerce.Name = "wbDescricaoEcommerce"
        Me.wbDescricaoEcommerce.ScriptErrorsSuppressed = True
        Me.wbDescricaoEcommerce.Size = New System.Drawing.Size(642, 145)
        Me.wbDescricaoEcommerce.TabIndex = 408
        Me.wbDescricaoEcommerce.WebBrowserShortcutsEnabled = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(75, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 406
        Me.Label5.Text = "Descrição"
        '
        'txtSKU
        '
        Me.txtSKU.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtSKU.Location = New System.Drawing.Point(144, 433)
        Me.txtSKU.MaxLength = 200
        Me.txtSKU.Name = "txtSKU"
        Me.txtSKU.Size = New System.Drawing.Size(151, 21)
        Me.txtSKU.TabIndex = 403
        Me.txtSKU.Tag = "DS_SKU"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(99, 436)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 404
        Me.Label2.Text = "SKU"
        '
        'cbxDestaque
        '
        Me.cbxDestaque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDestaque.FormattingEnabled = True
        Me.cbxDestaque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cbxDestaque.Location = New System.Drawing.Point(144, 505)
        Me.cbxDestaque.Name = "cbxDestaque"
        Me.cbxDestaque.Size = New System.Drawing.Size(60, 21)
        Me.cbxDestaque.TabIndex = 402
        Me.cbxDestaque.Tag = "X_DESTAQUE"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(74, 509)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 13)
        Me.Label11.TabIndex = 401
        Me.Label11.Tag = ""
        Me.Label11.Text = "Destaque"
        '
        'cbxBloqueado
        '
        Me.cbxBloqueado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxBloqueado.FormattingEnabled = True
        Me.cbxBloqueado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cbxBloqueado.Location = New System.Drawing.Point(144, 481)
        Me.cbxBloqueado.Name = "cbxBloqueado"
        Me.cbxBloqueado.Size = New System.Drawing.Size(60, 21)
        Me.cbxBloqueado.TabIndex = 400
        Me.cbxBloqueado.Tag = "X_BLOQUEADO"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(70, 485)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 399
        Me.Label9.Tag = ""
        Me.Label9.Text = "Bloqueado"
        '
        'cbxIntegrarEcommerce
        '
        Me.cbxIntegrarEcommerce.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxIntegrarEcommerce.FormattingEnabled = True
        Me.cbxIntegrarEcommerce.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cbxIntegrarEcommerce.Location = New System.Drawing.Point(144, 577)
        Me.cbxIntegrarEcommerce.Name = "cbxIntegrarEcommerce"
        Me.cbxIntegrarEcommerce.Size = New System.Drawing.Size(60, 21)
        Me.cbxIntegrarEcommerce.TabIndex = 396
        Me.cbxIntegrarEcommerce.Tag = "X_INTEGRAR_ECOMMERCE"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(23, 581)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(104, 13)
        Me.Label18.TabIndex = 395
        Me.Label18.Tag = ""
        Me.Label18.Text = "Integrar Ecommerce"
        '
        'cbxUsado
        '
        Me.cbxUsado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxUsado.FormattingEnabled = True
        Me.cbxUsado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cbxUsado.Location = New System.Drawing.Point(144, 553)
        Me.cbxUsado.Name = "cbxUsado"
        Me.cbxUsado.Size = New System.Drawing.Size(60, 21)
        Me.cbxUsado.TabIndex = 394
        Me.cbxUsado.Tag = "X_USADO"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(90, 557)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(37, 13)
        Me.Label17.TabIndex = 393
        Me.Label17.Tag = ""
        Me.Label17.Text = "Usado"
        '
        'cbxRemovido
        '
        Me.cbxRemovido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRemovido.FormattingEnabled = True
        Me.cbxRemovido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cbxRemovido.Location = New System.Drawing.Point(144, 529)
        Me.cbxRemovido.Name = "cbxRemovido"
        Me.cbxRemovido.Size = New System.Drawing.Size(60, 21)
        Me.cbxRemovido.TabIndex = 392
        Me.cbxRemovido.Tag = "X_REMOVIDO"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(73, 533)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(54, 13)
        Me.Label16.TabIndex = 391
        Me.Label16.Tag = ""
        Me.Label16.Text = "Removido"
        '
        'txtPeso
        '
        Me.txtPeso.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtPeso.Location = New System.Drawing.Point(144, 385)
        Me.txtPeso.MaxLength = 9
        Me.txtPeso.Name = "txtPeso"
        Me.txtPeso.Size = New System.Drawing.Size(90, 21)
        Me.txtPeso.TabIndex = 389
        Me.txtPeso.Tag = "VL_PESO"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(97, 388)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(30, 13)
        Me.Label15.TabIndex = 390
        Me.Label15.Text = "Peso"
        '
        'txtMPN
        '
        Me.txtMPN.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtMPN.Location = New System.Drawing.Point(144, 409)
        Me.txtMPN.MaxLength = 200
        Me.txtMPN.Name = "txtMPN"
        Me.txtMPN.Size = New System.Drawing.Size(151, 21)
        Me.txtMPN.TabIndex = 387
        Me.txtMPN.Tag = "DS_MPN"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label14.Location = New System.Drawing.Point(99, 412)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(28, 13)
        Me.Label14.TabIndex = 388
        Me.Label14.Text = "MPN"
        '
        'txtProfundidade
        '
        Me.txtProfundidade.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtProfundidade.Location = New System.Drawing.Point(144, 361)
        Me.txtProfundidade.MaxLength = 9
        Me.txtProfundidade.Name = "txtProfundidade"
        Me.txtProfundidade.Size = New System.Drawing.Size(90, 21)
        Me.txtProfundidade.TabIndex = 385
        Me.txtProfundidade.Tag = "NR_PROFUNDIDADE"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(56, 364)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(71, 13)
        Me.Label13.TabIndex = 386
        Me.Label13.Text = "Profundidade"
        '
        'txtLargura
        '
        Me.txtLargura.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtLargura.Location = New System.Drawing.Point(144, 337)
        Me.txtLargura.MaxLength = 9
        Me.txtLargura.Name = "txtLargura"
        Me.txtLargura.Size = New System.Drawing.Size(90, 21)
        Me.txtLargura.TabIndex = 383
        Me.txtLargura.Tag = "NR_LARGURA"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(83, 340)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 384
        Me.Label12.Text = "Largura"
        '
        'txtUrlYoutube
        '
        Me.txtUrlYoutube.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtUrlYoutube.Location = New System.Drawing.Point(144, 79)
        Me.txtUrlYoutube.MaxLength = 200
        Me.txtUrlYoutube.Name = "txtUrlYoutube"
        Me.txtUrlYoutube.Size = New System.Drawing.Size(644, 21)
        Me.txtUrlYoutube.TabIndex = 377
        Me.txtUrlYoutube.Tag = "DS_URL_YOUTUBE"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(64, 82)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 13)
        Me.Label8.TabIndex = 378
        Me.Label8.Text = "Url Youtube"
        '
        'txtUrlEcomerrce
        '
        Me.txtUrlEcomerrce.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtUrlEcomerrce.Location = New System.Drawing.Point(144, 55)
        Me.txtUrlEcomerrce.MaxLength = 200
        Me.txtUrlEcomerrce.Name = "txtUrlEcomerrce"
        Me.txtUrlEcomerrce.Size = New System.Drawing.Size(644, 21)
        Me.txtUrlEcomerrce.TabIndex = 375
        Me.txtUrlEcomerrce.Tag = "DS_URL_ECOMMERCE"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(50, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 13)
        Me.Label6.TabIndex = 376
        Me.Label6.Text = "Url Ecommerce"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(30, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 374
        Me.Label3.Text = "Código Ecommerce"
        '
        'txtCodigoMaterialEcommerce
        '
        Me.txtCodigoMaterialEcommerce.Enabled = False
        Me.txtCodigoMaterialEcommerce.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoMaterialEcommerce.Location = New System.Drawing.Point(144, 31)
        Me.txtCodigoMaterialEcommerce.Name = "txtCodigoMaterialEcommerce"
        Me.txtCodigoMaterialEcommerce.Size = New System.Drawing.Size(90, 21)
        Me.txtCodigoMaterialEcommerce.TabIndex = 373
        Me.txtCodigoMaterialEcommerce.Tag = "CD_MATERIAL_ECOMMERCE"
        Me.txtCodigoMaterialEcommerce.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(82, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 370
        Me.Label1.Text = "Código"
        '
        'txtCodigo
        '
        Me.txtCodigo.Enabled = False
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(144, 7)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(90, 21)
        Me.txtCodigo.TabIndex = 369
        Me.txtCodigo.Tag = "CD_CODIGO"
        Me.txtCodigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAltura
        '
        Me.txtAltura.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtAltura.Location = New System.Drawing.Point(144, 313)
        Me.txtAltura.MaxLength = 9
        Me.txtAltura.Name = "txtAltura"
        Me.txtAltura.Size = New System.Drawing.Size(90, 21)
        Me.txtAltura.TabIndex = 355
        Me.txtAltura.Tag = "NR_ALTURA"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(91, 316)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 356
        Me.Label4.Text = "Altura"
        '
        'frmMateriaisEcommerce
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 551)
        Me.Controls.Add(Me.pnlInformacoes)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmMateriaisEcommerce"
        Me.Text = "Cadastro de Produtos - Detalhamento Ecommerce"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.pnlInformacoes.ResumeLayout(False)
        Me.pnlInformacoes.PerformLayout()
        Me.pnlBarraDescricaoEcommerce.ResumeLayout(False)
        Me.pnlDescricaoEcommerce.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btnEditar As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents btnSalvar As ToolStripButton
    Friend WithEvents btnCancelar As ToolStripButton
    Friend WithEvents separador3 As ToolStripSeparator
    Friend WithEvents btnAjuda As ToolStripButton
    Friend WithEvents btnInformacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents gpxCabecalho As GroupBox
    Friend WithEvents lblMaterial As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtCodigoMaterial As TextBox
    Friend WithEvents pnlInformacoes As Panel
    Friend WithEvents txtUrlEcomerrce As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtCodigoMaterialEcommerce As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents txtAltura As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cbxIntegrarEcommerce As ComboBox
    Friend WithEvents Label18 As Label
    Friend WithEvents cbxUsado As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents cbxRemovido As ComboBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtPeso As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtMPN As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtProfundidade As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtLargura As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtUrlYoutube As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cbxDestaque As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents cbxBloqueado As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btn_Detalhamento As ToolStripDropDownButton
    Friend WithEvents btnImagens As ToolStripMenuItem
    Friend WithEvents Label5 As Label
    Friend WithEvents pnlBarraDescricaoEcommerce As Panel
    Friend WithEvents cmbDescricaoBloco As ComboBox
    Friend WithEvents cmbDescricaoTamanho As ComboBox
    Friend WithEvents btnDescricaoNegrito As Button
    Friend WithEvents btnDescricaoItalico As Button
    Friend WithEvents btnDescricaoSublinhado As Button
    Friend WithEvents btnDescricaoTachado As Button
    Friend WithEvents btnDescricaoCorTexto As Button
    Friend WithEvents btnDescricaoAlinharEsquerda As Button
    Friend WithEvents btnDescricaoAlinharCentro As Button
    Friend WithEvents btnDescricaoAlinharDireita As Button
    Friend WithEvents btnDescricaoJustificar As Button
    Friend WithEvents btnDescricaoListaNaoOrdenada As Button
    Friend WithEvents btnDescricaoListaOrdenada As Button
    Friend WithEvents btnDescricaoAumentarRecuo As Button
    Friend WithEvents btnDescricaoDiminuirRecuo As Button
    Friend WithEvents pnlDescricaoEcommerce As Panel
    Friend WithEvents wbDescricaoEcommerce As WebBrowser
    Friend WithEvents pnlRedimensionarDescricao As Panel
    Friend WithEvents txtTabelaPreco As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtSKU As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnTabelaPreco As Button
    Friend WithEvents lblTabelaPreco As Label
End Class
