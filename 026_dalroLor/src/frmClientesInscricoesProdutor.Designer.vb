<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmClientesInscricoesProdutor
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientesInscricoesProdutor))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btnHistoricoAlteracoes = New System.Windows.Forms.ToolStripButton()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.pnlProdutos = New System.Windows.Forms.Panel()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.txtBairro = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEndereco = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCep = New System.Windows.Forms.TextBox()
        Me.lblCidade = New System.Windows.Forms.Label()
        Me.txtCidade = New System.Windows.Forms.TextBox()
        Me.btnCidade = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCodigoVinculado = New System.Windows.Forms.TextBox()
        Me.txtInscricaoProdutor = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_DESCRICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_INSCRICAOPRODUTOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CEP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.pnlProdutos.SuspendLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.ToolStripSeparator1, Me.btn_Sair, Me.btnHistoricoAlteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1348, 25)
        Me.bar_Menu.TabIndex = 262
        Me.bar_Menu.Text = "c"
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
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'btnHistoricoAlteracoes
        '
        Me.btnHistoricoAlteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnHistoricoAlteracoes.Image = CType(resources.GetObject("btnHistoricoAlteracoes.Image"), System.Drawing.Image)
        Me.btnHistoricoAlteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHistoricoAlteracoes.Name = "btnHistoricoAlteracoes"
        Me.btnHistoricoAlteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btnHistoricoAlteracoes.Text = "Log / Histórico Alterações"
        '
        'gpxCabecalho
        '
        Me.gpxCabecalho.Controls.Add(Me.lblCliente)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Controls.Add(Me.txtCliente)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1348, 34)
        Me.gpxCabecalho.TabIndex = 265
        Me.gpxCabecalho.TabStop = False
        '
        'lblCliente
        '
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCliente.Location = New System.Drawing.Point(240, 19)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(98, 13)
        Me.lblCliente.TabIndex = 70
        Me.lblCliente.Tag = "DS_ENTIDADE"
        Me.lblCliente.Text = "Nome do Cliente"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(81, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Cliente"
        '
        'txtCliente
        '
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Window
        Me.txtCliente.Enabled = False
        Me.txtCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCliente.Location = New System.Drawing.Point(144, 14)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(90, 21)
        Me.txtCliente.TabIndex = 1
        Me.txtCliente.Tag = "CD_ENTIDADE"
        '
        'pnlProdutos
        '
        Me.pnlProdutos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlProdutos.AutoScroll = True
        Me.pnlProdutos.Controls.Add(Me.lbl_Cod)
        Me.pnlProdutos.Controls.Add(Me.txtBairro)
        Me.pnlProdutos.Controls.Add(Me.Label4)
        Me.pnlProdutos.Controls.Add(Me.Label2)
        Me.pnlProdutos.Controls.Add(Me.txtEndereco)
        Me.pnlProdutos.Controls.Add(Me.Label9)
        Me.pnlProdutos.Controls.Add(Me.txtCep)
        Me.pnlProdutos.Controls.Add(Me.lblCidade)
        Me.pnlProdutos.Controls.Add(Me.txtCidade)
        Me.pnlProdutos.Controls.Add(Me.btnCidade)
        Me.pnlProdutos.Controls.Add(Me.Label8)
        Me.pnlProdutos.Controls.Add(Me.txtCodigoVinculado)
        Me.pnlProdutos.Controls.Add(Me.txtInscricaoProdutor)
        Me.pnlProdutos.Controls.Add(Me.Label11)
        Me.pnlProdutos.Controls.Add(Me.Label10)
        Me.pnlProdutos.Controls.Add(Me.Label6)
        Me.pnlProdutos.Controls.Add(Me.Label3)
        Me.pnlProdutos.Controls.Add(Me.txtDescricao)
        Me.pnlProdutos.Controls.Add(Me.Label1)
        Me.pnlProdutos.Controls.Add(Me.txtItem)
        Me.pnlProdutos.Controls.Add(Me.txtNumero)
        Me.pnlProdutos.Controls.Add(Me.Label5)
        Me.pnlProdutos.Location = New System.Drawing.Point(0, 74)
        Me.pnlProdutos.Name = "pnlProdutos"
        Me.pnlProdutos.Size = New System.Drawing.Size(1348, 234)
        Me.pnlProdutos.TabIndex = 266
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(210, 11)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(35, 13)
        Me.lbl_Cod.TabIndex = 388
        Me.lbl_Cod.Tag = ""
        Me.lbl_Cod.Text = "0000"
        '
        'txtBairro
        '
        Me.txtBairro.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtBairro.Location = New System.Drawing.Point(144, 151)
        Me.txtBairro.MaxLength = 20
        Me.txtBairro.Name = "txtBairro"
        Me.txtBairro.Size = New System.Drawing.Size(254, 21)
        Me.txtBairro.TabIndex = 7
        Me.txtBairro.Tag = "DS_BAIRRO"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(92, 155)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 387
        Me.Label4.Text = "Bairro"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(75, 107)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 385
        Me.Label2.Text = "Endereço"
        '
        'txtEndereco
        '
        Me.txtEndereco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndereco.Location = New System.Drawing.Point(144, 103)
        Me.txtEndereco.MaxLength = 50
        Me.txtEndereco.Name = "txtEndereco"
        Me.txtEndereco.Size = New System.Drawing.Size(448, 21)
        Me.txtEndereco.TabIndex = 6
        Me.txtEndereco.Tag = "DS_ENDERECO"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(107, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(27, 13)
        Me.Label9.TabIndex = 383
        Me.Label9.Text = "CEP"
        '
        'txtCep
        '
        Me.txtCep.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCep.Location = New System.Drawing.Point(144, 55)
        Me.txtCep.MaxLength = 8
        Me.txtCep.Name = "txtCep"
        Me.txtCep.Size = New System.Drawing.Size(60, 21)
        Me.txtCep.TabIndex = 4
        Me.txtCep.Tag = "DS_CEP"
        '
        'lblCidade
        '
        Me.lblCidade.AutoSize = True
        Me.lblCidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCidade.Location = New System.Drawing.Point(234, 82)
        Me.lblCidade.Name = "lblCidade"
        Me.lblCidade.Size = New System.Drawing.Size(97, 13)
        Me.lblCidade.TabIndex = 381
        Me.lblCidade.Tag = "DS_CIDADE"
        Me.lblCidade.Text = "Nome da Cidade"
        '
        'txtCidade
        '
        Me.txtCidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCidade.Location = New System.Drawing.Point(144, 79)
        Me.txtCidade.MaxLength = 9
        Me.txtCidade.Name = "txtCidade"
        Me.txtCidade.Size = New System.Drawing.Size(60, 21)
        Me.txtCidade.TabIndex = 5
        Me.txtCidade.Tag = "CD_CIDADE"
        '
        'btnCidade
        '
        Me.btnCidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCidade.Location = New System.Drawing.Point(205, 78)
        Me.btnCidade.Name = "btnCidade"
        Me.btnCidade.Size = New System.Drawing.Size(25, 23)
        Me.btnCidade.TabIndex = 380
        Me.btnCidade.Tag = ""
        Me.btnCidade.Text = "..."
        Me.btnCidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCidade.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(89, 83)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 378
        Me.Label8.Text = "Cidade"
        Me.Label8.UseMnemonic = False
        '
        'txtCodigoVinculado
        '
        Me.txtCodigoVinculado.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtCodigoVinculado.Location = New System.Drawing.Point(144, 199)
        Me.txtCodigoVinculado.MaxLength = 5
        Me.txtCodigoVinculado.Name = "txtCodigoVinculado"
        Me.txtCodigoVinculado.Size = New System.Drawing.Size(85, 21)
        Me.txtCodigoVinculado.TabIndex = 10
        Me.txtCodigoVinculado.Tag = "CD_VINCULADO"
        '
        'txtInscricaoProdutor
        '
        Me.txtInscricaoProdutor.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtInscricaoProdutor.Location = New System.Drawing.Point(144, 175)
        Me.txtInscricaoProdutor.MaxLength = 30
        Me.txtInscricaoProdutor.Name = "txtInscricaoProdutor"
        Me.txtInscricaoProdutor.Size = New System.Drawing.Size(85, 21)
        Me.txtInscricaoProdutor.TabIndex = 9
        Me.txtInscricaoProdutor.Tag = "DS_INSCRICAOPRODUTOR"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(234, 202)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(509, 13)
        Me.Label11.TabIndex = 376
        Me.Label11.Text = "INSERIR O CÓDIGO DE IMÓVEL VINCULADO PARA GERAÇÃO DO LIVRO DE PRODUTOR RURAL"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(32, 202)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(102, 13)
        Me.Label10.TabIndex = 376
        Me.Label10.Text = "Código Vinculado"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(22, 179)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 13)
        Me.Label6.TabIndex = 376
        Me.Label6.Text = "Inscrição Produtor"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(72, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 374
        Me.Label3.Text = "Descrição"
        '
        'txtDescricao
        '
        Me.txtDescricao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricao.Location = New System.Drawing.Point(144, 31)
        Me.txtDescricao.MaxLength = 120
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(448, 21)
        Me.txtDescricao.TabIndex = 3
        Me.txtDescricao.Tag = "DS_DESCRICAO"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(105, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 370
        Me.Label1.Text = "Item"
        '
        'txtItem
        '
        Me.txtItem.Enabled = False
        Me.txtItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItem.Location = New System.Drawing.Point(144, 7)
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(60, 21)
        Me.txtItem.TabIndex = 2
        Me.txtItem.Tag = "CD_ITEM"
        '
        'txtNumero
        '
        Me.txtNumero.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtNumero.Location = New System.Drawing.Point(144, 127)
        Me.txtNumero.MaxLength = 9
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(85, 21)
        Me.txtNumero.TabIndex = 8
        Me.txtNumero.Tag = "NR_NUMERO"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(82, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 354
        Me.Label5.Text = "Número"
        '
        'dgvDetalhamento
        '
        Me.dgvDetalhamento.AllowUserToAddRows = False
        Me.dgvDetalhamento.AllowUserToDeleteRows = False
        Me.dgvDetalhamento.AllowUserToOrderColumns = True
        Me.dgvDetalhamento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDetalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvDetalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.DS_DESCRICAO, Me.DS_INSCRICAOPRODUTOR, Me.DS_CEP, Me.DS_CIDADE})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 314)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1348, 367)
        Me.dgvDetalhamento.TabIndex = 267
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'DS_DESCRICAO
        '
        Me.DS_DESCRICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_DESCRICAO.DataPropertyName = "DS_DESCRICAO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_DESCRICAO.DefaultCellStyle = DataGridViewCellStyle3
        Me.DS_DESCRICAO.HeaderText = "Descrição"
        Me.DS_DESCRICAO.Name = "DS_DESCRICAO"
        '
        'DS_INSCRICAOPRODUTOR
        '
        Me.DS_INSCRICAOPRODUTOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_INSCRICAOPRODUTOR.DataPropertyName = "DS_INSCRICAOPRODUTOR"
        Me.DS_INSCRICAOPRODUTOR.HeaderText = "Inscrição Produtor"
        Me.DS_INSCRICAOPRODUTOR.MinimumWidth = 100
        Me.DS_INSCRICAOPRODUTOR.Name = "DS_INSCRICAOPRODUTOR"
        Me.DS_INSCRICAOPRODUTOR.Width = 120
        '
        'DS_CEP
        '
        Me.DS_CEP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CEP.DataPropertyName = "DS_CEP"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DS_CEP.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_CEP.FillWeight = 129.813!
        Me.DS_CEP.HeaderText = "CEP"
        Me.DS_CEP.MinimumWidth = 70
        Me.DS_CEP.Name = "DS_CEP"
        Me.DS_CEP.Width = 85
        '
        'DS_CIDADE
        '
        Me.DS_CIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CIDADE.DataPropertyName = "DS_CIDADE"
        Me.DS_CIDADE.HeaderText = "Cidade"
        Me.DS_CIDADE.MinimumWidth = 120
        Me.DS_CIDADE.Name = "DS_CIDADE"
        Me.DS_CIDADE.Width = 200
        '
        'frmClientesInscricoesProdutor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1348, 681)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.pnlProdutos)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmClientesInscricoesProdutor"
        Me.ShowInTaskbar = False
        Me.Text = "Inscrições de Produtor/Unidades Produtivas"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.pnlProdutos.ResumeLayout(False)
        Me.pnlProdutos.PerformLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAjuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents gpxCabecalho As System.Windows.Forms.GroupBox
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents pnlProdutos As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtEndereco As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCep As System.Windows.Forms.TextBox
    Friend WithEvents lblCidade As System.Windows.Forms.Label
    Friend WithEvents txtCidade As System.Windows.Forms.TextBox
    Friend WithEvents btnCidade As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtInscricaoProdutor As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents dgvDetalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents txtBairro As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_DESCRICAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_INSCRICAOPRODUTOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CEP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnHistoricoAlteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents txtCodigoVinculado As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
