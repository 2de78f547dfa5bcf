<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioGeralCompras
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer.
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioGeralCompras))
        Me.pnlFiltros = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.lblTipoDocumento = New System.Windows.Forms.Label()
        Me.btnTipoDocumento = New System.Windows.Forms.Button()
        Me.txtTipoDocumento = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.txtCfop = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.lblSubGrupo = New System.Windows.Forms.Label()
        Me.btnSubGrupo = New System.Windows.Forms.Button()
        Me.txtSubGrupo = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.lblProduto = New System.Windows.Forms.Label()
        Me.btnProduto = New System.Windows.Forms.Button()
        Me.txtProduto = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.lblNatureza = New System.Windows.Forms.Label()
        Me.btnNatureza = New System.Windows.Forms.Button()
        Me.txtNatureza = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lblTransportador = New System.Windows.Forms.Label()
        Me.btnTransportador = New System.Windows.Forms.Button()
        Me.txtTransportador = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lblFormaPagamento = New System.Windows.Forms.Label()
        Me.btnFormaPagamento = New System.Windows.Forms.Button()
        Me.txtFormaPagamento = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblCarteira = New System.Windows.Forms.Label()
        Me.btnCarteira = New System.Windows.Forms.Button()
        Me.txtCarteira = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblEntidade = New System.Windows.Forms.Label()
        Me.btnEntidade = New System.Windows.Forms.Button()
        Me.txtEntidade = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblFilial = New System.Windows.Forms.Label()
        Me.btnFilial = New System.Windows.Forms.Button()
        Me.txtFilial = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.btnEmpresa = New System.Windows.Forms.Button()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.labEmpresa = New System.Windows.Forms.Label()
        Me.txtDataFinal = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDataInicial = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.barMenu = New System.Windows.Forms.ToolStrip()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnExecutar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.pnlCabecalho = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnl_DtFinal = New System.Windows.Forms.Panel()
        Me.pnl_DtInicial = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlFiltros.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.barMenu.SuspendLayout()
        Me.pnlCabecalho.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.pnl_DtFinal.SuspendLayout()
        Me.pnl_DtInicial.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFiltros
        '
        Me.pnlFiltros.Controls.Add(Me.Panel12)
        Me.pnlFiltros.Controls.Add(Me.Panel11)
        Me.pnlFiltros.Controls.Add(Me.Panel10)
        Me.pnlFiltros.Controls.Add(Me.Panel9)
        Me.pnlFiltros.Controls.Add(Me.Panel8)
        Me.pnlFiltros.Controls.Add(Me.Panel7)
        Me.pnlFiltros.Controls.Add(Me.Panel6)
        Me.pnlFiltros.Controls.Add(Me.Panel5)
        Me.pnlFiltros.Controls.Add(Me.Panel4)
        Me.pnlFiltros.Controls.Add(Me.Panel3)
        Me.pnlFiltros.Controls.Add(Me.Panel2)
        Me.pnlFiltros.Location = New System.Drawing.Point(0, 156)
        Me.pnlFiltros.Name = "pnlFiltros"
        Me.pnlFiltros.Size = New System.Drawing.Size(800, 294)
        Me.pnlFiltros.TabIndex = 7
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.lblTipoDocumento)
        Me.Panel12.Controls.Add(Me.btnTipoDocumento)
        Me.Panel12.Controls.Add(Me.txtTipoDocumento)
        Me.Panel12.Controls.Add(Me.Label15)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 240)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(800, 24)
        Me.Panel12.TabIndex = 121
        '
        'lblTipoDocumento
        '
        Me.lblTipoDocumento.AutoSize = True
        Me.lblTipoDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDocumento.Location = New System.Drawing.Point(360, 6)
        Me.lblTipoDocumento.Name = "lblTipoDocumento"
        Me.lblTipoDocumento.Size = New System.Drawing.Size(106, 13)
        Me.lblTipoDocumento.TabIndex = 110
        Me.lblTipoDocumento.Text = "TIPO DOCUMENTO"
        '
        'btnTipoDocumento
        '
        Me.btnTipoDocumento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoDocumento.Location = New System.Drawing.Point(333, 1)
        Me.btnTipoDocumento.Name = "btnTipoDocumento"
        Me.btnTipoDocumento.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoDocumento.TabIndex = 109
        Me.btnTipoDocumento.TabStop = False
        Me.btnTipoDocumento.Text = "..."
        Me.btnTipoDocumento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoDocumento.UseVisualStyleBackColor = True
        '
        'txtTipoDocumento
        '
        Me.txtTipoDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoDocumento.Location = New System.Drawing.Point(272, 3)
        Me.txtTipoDocumento.Name = "txtTipoDocumento"
        Me.txtTipoDocumento.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoDocumento.TabIndex = 14
        Me.txtTipoDocumento.Tag = "TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO"
        Me.txtTipoDocumento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(156, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(99, 13)
        Me.Label15.TabIndex = 108
        Me.Label15.Text = "Tipo de Documento"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txtCfop)
        Me.Panel11.Controls.Add(Me.Label14)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 216)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(800, 24)
        Me.Panel11.TabIndex = 120
        '
        'txtCfop
        '
        Me.txtCfop.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCfop.Location = New System.Drawing.Point(272, 3)
        Me.txtCfop.Name = "txtCfop"
        Me.txtCfop.Size = New System.Drawing.Size(60, 21)
        Me.txtCfop.TabIndex = 14
        Me.txtCfop.Tag = "DS_CFOP"
        Me.txtCfop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(221, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 13)
        Me.Label14.TabIndex = 108
        Me.Label14.Text = "CFOP"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.lblSubGrupo)
        Me.Panel10.Controls.Add(Me.btnSubGrupo)
        Me.Panel10.Controls.Add(Me.txtSubGrupo)
        Me.Panel10.Controls.Add(Me.Label13)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 192)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(800, 24)
        Me.Panel10.TabIndex = 119
        '
        'lblSubGrupo
        '
        Me.lblSubGrupo.AutoSize = True
        Me.lblSubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubGrupo.Location = New System.Drawing.Point(360, 6)
        Me.lblSubGrupo.Name = "lblSubGrupo"
        Me.lblSubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lblSubGrupo.TabIndex = 110
        Me.lblSubGrupo.Text = "SUBGRUPO"
        '
        'btnSubGrupo
        '
        Me.btnSubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSubGrupo.Location = New System.Drawing.Point(333, 1)
        Me.btnSubGrupo.Name = "btnSubGrupo"
        Me.btnSubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btnSubGrupo.TabIndex = 109
        Me.btnSubGrupo.TabStop = False
        Me.btnSubGrupo.Text = "..."
        Me.btnSubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSubGrupo.UseVisualStyleBackColor = True
        '
        'txtSubGrupo
        '
        Me.txtSubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubGrupo.Location = New System.Drawing.Point(272, 3)
        Me.txtSubGrupo.Name = "txtSubGrupo"
        Me.txtSubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txtSubGrupo.TabIndex = 14
        Me.txtSubGrupo.Tag = "TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO"
        Me.txtSubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(202, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 13)
        Me.Label13.TabIndex = 108
        Me.Label13.Text = "SubGrupo"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.lblProduto)
        Me.Panel9.Controls.Add(Me.btnProduto)
        Me.Panel9.Controls.Add(Me.txtProduto)
        Me.Panel9.Controls.Add(Me.Label12)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 168)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(800, 24)
        Me.Panel9.TabIndex = 118
        '
        'lblProduto
        '
        Me.lblProduto.AutoSize = True
        Me.lblProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduto.Location = New System.Drawing.Point(360, 6)
        Me.lblProduto.Name = "lblProduto"
        Me.lblProduto.Size = New System.Drawing.Size(61, 13)
        Me.lblProduto.TabIndex = 110
        Me.lblProduto.Text = "PRODUTO"
        '
        'btnProduto
        '
        Me.btnProduto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProduto.Location = New System.Drawing.Point(333, 1)
        Me.btnProduto.Name = "btnProduto"
        Me.btnProduto.Size = New System.Drawing.Size(25, 23)
        Me.btnProduto.TabIndex = 109
        Me.btnProduto.TabStop = False
        Me.btnProduto.Text = "..."
        Me.btnProduto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnProduto.UseVisualStyleBackColor = True
        '
        'txtProduto
        '
        Me.txtProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProduto.Location = New System.Drawing.Point(272, 3)
        Me.txtProduto.Name = "txtProduto"
        Me.txtProduto.Size = New System.Drawing.Size(60, 21)
        Me.txtProduto.TabIndex = 14
        Me.txtProduto.Tag = "TBL_MATERIAIS.CD_MATERIAL"
        Me.txtProduto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(211, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 108
        Me.Label12.Text = "Produto"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.lblNatureza)
        Me.Panel8.Controls.Add(Me.btnNatureza)
        Me.Panel8.Controls.Add(Me.txtNatureza)
        Me.Panel8.Controls.Add(Me.Label11)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 144)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(800, 24)
        Me.Panel8.TabIndex = 117
        '
        'lblNatureza
        '
        Me.lblNatureza.AutoSize = True
        Me.lblNatureza.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNatureza.Location = New System.Drawing.Point(360, 6)
        Me.lblNatureza.Name = "lblNatureza"
        Me.lblNatureza.Size = New System.Drawing.Size(66, 13)
        Me.lblNatureza.TabIndex = 110
        Me.lblNatureza.Text = "NATUREZA"
        '
        'btnNatureza
        '
        Me.btnNatureza.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNatureza.Location = New System.Drawing.Point(333, 1)
        Me.btnNatureza.Name = "btnNatureza"
        Me.btnNatureza.Size = New System.Drawing.Size(25, 23)
        Me.btnNatureza.TabIndex = 109
        Me.btnNatureza.TabStop = False
        Me.btnNatureza.Text = "..."
        Me.btnNatureza.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNatureza.UseVisualStyleBackColor = True
        '
        'txtNatureza
        '
        Me.txtNatureza.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNatureza.Location = New System.Drawing.Point(272, 3)
        Me.txtNatureza.Name = "txtNatureza"
        Me.txtNatureza.Size = New System.Drawing.Size(60, 21)
        Me.txtNatureza.TabIndex = 14
        Me.txtNatureza.Tag = "TBL_NOTAS_EMITIDAS_ITENS.CD_CME"
        Me.txtNatureza.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(204, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 13)
        Me.Label11.TabIndex = 108
        Me.Label11.Text = "Natureza"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.lblTransportador)
        Me.Panel7.Controls.Add(Me.btnTransportador)
        Me.Panel7.Controls.Add(Me.txtTransportador)
        Me.Panel7.Controls.Add(Me.Label9)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 120)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(800, 24)
        Me.Panel7.TabIndex = 116
        '
        'lblTransportador
        '
        Me.lblTransportador.AutoSize = True
        Me.lblTransportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransportador.Location = New System.Drawing.Point(360, 6)
        Me.lblTransportador.Name = "lblTransportador"
        Me.lblTransportador.Size = New System.Drawing.Size(106, 13)
        Me.lblTransportador.TabIndex = 110
        Me.lblTransportador.Text = "TRANSPORTADOR"
        '
        'btnTransportador
        '
        Me.btnTransportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTransportador.Location = New System.Drawing.Point(333, 1)
        Me.btnTransportador.Name = "btnTransportador"
        Me.btnTransportador.Size = New System.Drawing.Size(25, 23)
        Me.btnTransportador.TabIndex = 109
        Me.btnTransportador.TabStop = False
        Me.btnTransportador.Text = "..."
        Me.btnTransportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTransportador.UseVisualStyleBackColor = True
        '
        'txtTransportador
        '
        Me.txtTransportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTransportador.Location = New System.Drawing.Point(272, 3)
        Me.txtTransportador.Name = "txtTransportador"
        Me.txtTransportador.Size = New System.Drawing.Size(60, 21)
        Me.txtTransportador.TabIndex = 14
        Me.txtTransportador.Tag = "TBL_NOTAS_EMITIDAS.CD_TRANSPORTADOR"
        Me.txtTransportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(180, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 108
        Me.Label9.Text = "Transportador"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.lblFormaPagamento)
        Me.Panel6.Controls.Add(Me.btnFormaPagamento)
        Me.Panel6.Controls.Add(Me.txtFormaPagamento)
        Me.Panel6.Controls.Add(Me.Label8)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 96)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(800, 24)
        Me.Panel6.TabIndex = 115
        '
        'lblFormaPagamento
        '
        Me.lblFormaPagamento.AutoSize = True
        Me.lblFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamento.Location = New System.Drawing.Point(360, 6)
        Me.lblFormaPagamento.Name = "lblFormaPagamento"
        Me.lblFormaPagamento.Size = New System.Drawing.Size(119, 13)
        Me.lblFormaPagamento.TabIndex = 110
        Me.lblFormaPagamento.Text = "FORMA PAGAMENTO"
        '
        'btnFormaPagamento
        '
        Me.btnFormaPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamento.Location = New System.Drawing.Point(333, 1)
        Me.btnFormaPagamento.Name = "btnFormaPagamento"
        Me.btnFormaPagamento.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamento.TabIndex = 109
        Me.btnFormaPagamento.TabStop = False
        Me.btnFormaPagamento.Text = "..."
        Me.btnFormaPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamento.UseVisualStyleBackColor = True
        '
        'txtFormaPagamento
        '
        Me.txtFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamento.Location = New System.Drawing.Point(272, 3)
        Me.txtFormaPagamento.Name = "txtFormaPagamento"
        Me.txtFormaPagamento.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamento.TabIndex = 14
        Me.txtFormaPagamento.Tag = "TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO"
        Me.txtFormaPagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(150, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(109, 13)
        Me.Label8.TabIndex = 108
        Me.Label8.Text = "Forma de Pagamento"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lblCarteira)
        Me.Panel5.Controls.Add(Me.btnCarteira)
        Me.Panel5.Controls.Add(Me.txtCarteira)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 72)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(800, 24)
        Me.Panel5.TabIndex = 114
        '
        'lblCarteira
        '
        Me.lblCarteira.AutoSize = True
        Me.lblCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarteira.Location = New System.Drawing.Point(360, 6)
        Me.lblCarteira.Name = "lblCarteira"
        Me.lblCarteira.Size = New System.Drawing.Size(64, 13)
        Me.lblCarteira.TabIndex = 110
        Me.lblCarteira.Text = "CARTEIRA"
        '
        'btnCarteira
        '
        Me.btnCarteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarteira.Location = New System.Drawing.Point(333, 1)
        Me.btnCarteira.Name = "btnCarteira"
        Me.btnCarteira.Size = New System.Drawing.Size(25, 23)
        Me.btnCarteira.TabIndex = 109
        Me.btnCarteira.TabStop = False
        Me.btnCarteira.Text = "..."
        Me.btnCarteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCarteira.UseVisualStyleBackColor = True
        '
        'txtCarteira
        '
        Me.txtCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteira.Location = New System.Drawing.Point(272, 3)
        Me.txtCarteira.Name = "txtCarteira"
        Me.txtCarteira.Size = New System.Drawing.Size(60, 21)
        Me.txtCarteira.TabIndex = 14
        Me.txtCarteira.Tag = "TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA"
        Me.txtCarteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(210, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 108
        Me.Label7.Text = "Carteira"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblEntidade)
        Me.Panel4.Controls.Add(Me.btnEntidade)
        Me.Panel4.Controls.Add(Me.txtEntidade)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 48)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(800, 24)
        Me.Panel4.TabIndex = 113
        '
        'lblEntidade
        '
        Me.lblEntidade.AutoSize = True
        Me.lblEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntidade.Location = New System.Drawing.Point(360, 6)
        Me.lblEntidade.Name = "lblEntidade"
        Me.lblEntidade.Size = New System.Drawing.Size(62, 13)
        Me.lblEntidade.TabIndex = 110
        Me.lblEntidade.Text = "ENTIDADE"
        '
        'btnEntidade
        '
        Me.btnEntidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEntidade.Location = New System.Drawing.Point(333, 1)
        Me.btnEntidade.Name = "btnEntidade"
        Me.btnEntidade.Size = New System.Drawing.Size(25, 23)
        Me.btnEntidade.TabIndex = 109
        Me.btnEntidade.TabStop = False
        Me.btnEntidade.Text = "..."
        Me.btnEntidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEntidade.UseVisualStyleBackColor = True
        '
        'txtEntidade
        '
        Me.txtEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEntidade.Location = New System.Drawing.Point(272, 3)
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.Size = New System.Drawing.Size(60, 21)
        Me.txtEntidade.TabIndex = 14
        Me.txtEntidade.Tag = "TBL_ENTIDADES.CD_ENTIDADE"
        Me.txtEntidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(210, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 108
        Me.Label6.Text = "Entidade"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblFilial)
        Me.Panel3.Controls.Add(Me.btnFilial)
        Me.Panel3.Controls.Add(Me.txtFilial)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 24)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(800, 24)
        Me.Panel3.TabIndex = 112
        '
        'lblFilial
        '
        Me.lblFilial.AutoSize = True
        Me.lblFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilial.Location = New System.Drawing.Point(360, 6)
        Me.lblFilial.Name = "lblFilial"
        Me.lblFilial.Size = New System.Drawing.Size(43, 13)
        Me.lblFilial.TabIndex = 110
        Me.lblFilial.Text = "FILIAL"
        '
        'btnFilial
        '
        Me.btnFilial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFilial.Location = New System.Drawing.Point(333, 1)
        Me.btnFilial.Name = "btnFilial"
        Me.btnFilial.Size = New System.Drawing.Size(25, 23)
        Me.btnFilial.TabIndex = 109
        Me.btnFilial.TabStop = False
        Me.btnFilial.Text = "..."
        Me.btnFilial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFilial.UseVisualStyleBackColor = True
        '
        'txtFilial
        '
        Me.txtFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilial.Location = New System.Drawing.Point(272, 3)
        Me.txtFilial.Name = "txtFilial"
        Me.txtFilial.Size = New System.Drawing.Size(60, 21)
        Me.txtFilial.TabIndex = 14
        Me.txtFilial.Tag = "TBL_EMPRESAS_FILIAIS.CD_FILIAL"
        Me.txtFilial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(232, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 13)
        Me.Label5.TabIndex = 108
        Me.Label5.Text = "Filial"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblEmpresa)
        Me.Panel2.Controls.Add(Me.btnEmpresa)
        Me.Panel2.Controls.Add(Me.txtEmpresa)
        Me.Panel2.Controls.Add(Me.labEmpresa)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(800, 24)
        Me.Panel2.TabIndex = 111
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresa.Location = New System.Drawing.Point(360, 6)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(59, 13)
        Me.lblEmpresa.TabIndex = 110
        Me.lblEmpresa.Text = "EMPRESA"
        '
        'btnEmpresa
        '
        Me.btnEmpresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmpresa.Location = New System.Drawing.Point(333, 1)
        Me.btnEmpresa.Name = "btnEmpresa"
        Me.btnEmpresa.Size = New System.Drawing.Size(25, 23)
        Me.btnEmpresa.TabIndex = 109
        Me.btnEmpresa.TabStop = False
        Me.btnEmpresa.Text = "..."
        Me.btnEmpresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEmpresa.UseVisualStyleBackColor = True
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmpresa.Location = New System.Drawing.Point(272, 3)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(60, 21)
        Me.txtEmpresa.TabIndex = 14
        Me.txtEmpresa.Tag = "TBL_EMPRESAS.CD_EMPRESA"
        Me.txtEmpresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labEmpresa
        '
        Me.labEmpresa.AutoSize = True
        Me.labEmpresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labEmpresa.Location = New System.Drawing.Point(211, 6)
        Me.labEmpresa.Name = "labEmpresa"
        Me.labEmpresa.Size = New System.Drawing.Size(48, 13)
        Me.labEmpresa.TabIndex = 108
        Me.labEmpresa.Text = "Empresa"
        '
        'txtDataFinal
        '
        Me.txtDataFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFinal.Location = New System.Drawing.Point(272, 2)
        Me.txtDataFinal.Name = "txtDataFinal"
        Me.txtDataFinal.Size = New System.Drawing.Size(86, 21)
        Me.txtDataFinal.TabIndex = 14
        Me.txtDataFinal.Tag = "TBL_LOTES.CD_LOTE"
        Me.txtDataFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(204, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 108
        Me.Label3.Text = "Data Final"
        '
        'txtDataInicial
        '
        Me.txtDataInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataInicial.Location = New System.Drawing.Point(272, 2)
        Me.txtDataInicial.MaxLength = 8
        Me.txtDataInicial.Name = "txtDataInicial"
        Me.txtDataInicial.Size = New System.Drawing.Size(86, 21)
        Me.txtDataInicial.TabIndex = 4
        Me.txtDataInicial.Tag = "CD_FILIAL"
        Me.txtDataInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.Location = New System.Drawing.Point(199, 7)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(60, 13)
        Me.label2.TabIndex = 64
        Me.label2.Text = "Data Inicial"
        '
        'barMenu
        '
        Me.barMenu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.barMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAjuda, Me.btnExecutar, Me.ToolStripSeparator1, Me.btnInformacao})
        Me.barMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.barMenu.Location = New System.Drawing.Point(0, 0)
        Me.barMenu.Name = "barMenu"
        Me.barMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.barMenu.Size = New System.Drawing.Size(800, 27)
        Me.barMenu.TabIndex = 6
        '
        'btnAjuda
        '
        Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(24, 24)
        '
        'btnExecutar
        '
        Me.btnExecutar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExecutar.Image = CType(resources.GetObject("btnExecutar.Image"), System.Drawing.Image)
        Me.btnExecutar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExecutar.Name = "btnExecutar"
        Me.btnExecutar.Size = New System.Drawing.Size(24, 24)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(24, 24)
        Me.btnInformacao.Text = "ToolStripButton4"
        '
        'pnlCabecalho
        '
        Me.pnlCabecalho.Controls.Add(Me.Panel13)
        Me.pnlCabecalho.Controls.Add(Me.Panel14)
        Me.pnlCabecalho.Controls.Add(Me.pnl_DtFinal)
        Me.pnlCabecalho.Controls.Add(Me.pnl_DtInicial)
        Me.pnlCabecalho.Location = New System.Drawing.Point(0, 28)
        Me.pnlCabecalho.Name = "pnlCabecalho"
        Me.pnlCabecalho.Size = New System.Drawing.Size(800, 102)
        Me.pnlCabecalho.TabIndex = 8
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.TextBox2)
        Me.Panel13.Controls.Add(Me.Label4)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 72)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(800, 24)
        Me.Panel13.TabIndex = 6
        '
        'TextBox2
        '
        Me.TextBox2.Enabled = False
        Me.TextBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(272, 3)
        Me.TextBox2.MaxLength = 10
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(241, 21)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.Text = "Geral"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(209, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "Relatório"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.TextBox1)
        Me.Panel14.Controls.Add(Me.Label10)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 48)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(800, 24)
        Me.Panel14.TabIndex = 5
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(272, 3)
        Me.TextBox1.MaxLength = 10
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(241, 21)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "Geral"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(219, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 50
        Me.Label10.Text = "Layout"
        '
        'pnl_DtFinal
        '
        Me.pnl_DtFinal.Controls.Add(Me.txtDataFinal)
        Me.pnl_DtFinal.Controls.Add(Me.Label3)
        Me.pnl_DtFinal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtFinal.Location = New System.Drawing.Point(0, 24)
        Me.pnl_DtFinal.Name = "pnl_DtFinal"
        Me.pnl_DtFinal.Size = New System.Drawing.Size(800, 24)
        Me.pnl_DtFinal.TabIndex = 4
        '
        'pnl_DtInicial
        '
        Me.pnl_DtInicial.Controls.Add(Me.txtDataInicial)
        Me.pnl_DtInicial.Controls.Add(Me.label2)
        Me.pnl_DtInicial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtInicial.Location = New System.Drawing.Point(0, 0)
        Me.pnl_DtInicial.Name = "pnl_DtInicial"
        Me.pnl_DtInicial.Size = New System.Drawing.Size(800, 24)
        Me.pnl_DtInicial.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 133)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(800, 20)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmRelatorioGeralCompras
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 453)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlCabecalho)
        Me.Controls.Add(Me.pnlFiltros)
        Me.Controls.Add(Me.barMenu)
        Me.Name = "frmRelatorioGeralCompras"
        Me.Text = "Relatório Geral de Compras"
        Me.pnlFiltros.ResumeLayout(False)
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
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.barMenu.ResumeLayout(False)
        Me.barMenu.PerformLayout()
        Me.pnlCabecalho.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.pnl_DtFinal.ResumeLayout(False)
        Me.pnl_DtFinal.PerformLayout()
        Me.pnl_DtInicial.ResumeLayout(False)
        Me.pnl_DtInicial.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlFiltros As System.Windows.Forms.Panel
    Friend WithEvents txtDataInicial As System.Windows.Forms.TextBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents barMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAjuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExecutar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtDataFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents labEmpresa As System.Windows.Forms.Label
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents btnEmpresa As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblFilial As System.Windows.Forms.Label
    Friend WithEvents btnFilial As System.Windows.Forms.Button
    Friend WithEvents txtFilial As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblEntidade As System.Windows.Forms.Label
    Friend WithEvents btnEntidade As System.Windows.Forms.Button
    Friend WithEvents txtEntidade As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents lblTipoDocumento As System.Windows.Forms.Label
    Friend WithEvents btnTipoDocumento As System.Windows.Forms.Button
    Friend WithEvents txtTipoDocumento As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents txtCfop As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents lblSubGrupo As System.Windows.Forms.Label
    Friend WithEvents btnSubGrupo As System.Windows.Forms.Button
    Friend WithEvents txtSubGrupo As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents lblProduto As System.Windows.Forms.Label
    Friend WithEvents btnProduto As System.Windows.Forms.Button
    Friend WithEvents txtProduto As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents lblNatureza As System.Windows.Forms.Label
    Friend WithEvents btnNatureza As System.Windows.Forms.Button
    Friend WithEvents txtNatureza As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lblTransportador As System.Windows.Forms.Label
    Friend WithEvents btnTransportador As System.Windows.Forms.Button
    Friend WithEvents txtTransportador As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblFormaPagamento As System.Windows.Forms.Label
    Friend WithEvents btnFormaPagamento As System.Windows.Forms.Button
    Friend WithEvents txtFormaPagamento As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblCarteira As System.Windows.Forms.Label
    Friend WithEvents btnCarteira As System.Windows.Forms.Button
    Friend WithEvents txtCarteira As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlCabecalho As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnl_DtFinal As System.Windows.Forms.Panel
    Friend WithEvents pnl_DtInicial As System.Windows.Forms.Panel
    Friend WithEvents Label1 As Label
End Class
