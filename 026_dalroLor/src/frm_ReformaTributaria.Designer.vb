<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ReformaTributaria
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ReformaTributaria))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnFechar = New System.Windows.Forms.Button()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.pnl_Rodape = New System.Windows.Forms.Panel()
        Me.pnlInfoNatureza = New System.Windows.Forms.Panel()
        Me.tlpInfoNatureza = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label179 = New System.Windows.Forms.Label()
        Me.btnRegraBaseImpostoSeletivo = New System.Windows.Forms.Button()
        Me.txtRegraBaseImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label177 = New System.Windows.Forms.Label()
        Me.cmbCalcularImpostoSeletivo = New System.Windows.Forms.ComboBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label182 = New System.Windows.Forms.Label()
        Me.btnRegraBaseIBSCBS = New System.Windows.Forms.Button()
        Me.txtRegraBaseIBSCBS = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label176 = New System.Windows.Forms.Label()
        Me.cmbCalcularCBS = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label178 = New System.Windows.Forms.Label()
        Me.cmbCalcularIBSMunicipal = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label181 = New System.Windows.Forms.Label()
        Me.cmbCalcularIBSUf = New System.Windows.Forms.ComboBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.txtCodigoIndicadorOperacao = New System.Windows.Forms.TextBox()
        Me.lblCodigoIndicadorOperacao = New System.Windows.Forms.Label()
        Me.btnCodigoIndicadorOperacao = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel0 = New System.Windows.Forms.Panel()
        Me.txtClassificacaoTributariaIBSCBS = New System.Windows.Forms.TextBox()
        Me.lblClassificacaoTributariaIBSCBS = New System.Windows.Forms.Label()
        Me.btnClassificacaoTributariaIBSCBS = New System.Windows.Forms.Button()
        Me.Label180 = New System.Windows.Forms.Label()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.btn_ExibirProdutos = New System.Windows.Forms.ToolStripButton()
        Me.mnu_Produtos = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Produtos_Natureza_Multipla = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Produtos_Unidades_Conversao_Multipla = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Produtos_Unidade_Medida = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgv_Natureza = New System.Windows.Forms.DataGridView()
        Me.CodigoCme = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoCme = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoClassificacaoTributariaIbsCbs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.pnlSpacer = New System.Windows.Forms.Panel()
        Me.pnlRight = New System.Windows.Forms.Panel()
        Me.pnl_Principal.SuspendLayout()
        Me.pnlInfoNatureza.SuspendLayout()
        Me.tlpInfoNatureza.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel0.SuspendLayout()
        Me.mnu_Produtos.SuspendLayout()
        CType(Me.dgv_Natureza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpMain.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnFechar
        '
        Me.btnFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFechar.Location = New System.Drawing.Point(1064, 6)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(84, 23)
        Me.btnFechar.TabIndex = 0
        Me.btnFechar.Text = "&Fechar"
        Me.btnFechar.UseVisualStyleBackColor = True
        '
        'pnl_Principal
        '
        Me.pnl_Principal.Controls.Add(Me.btnSalvar)
        Me.pnl_Principal.Controls.Add(Me.btnFechar)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 690)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1160, 35)
        Me.pnl_Principal.TabIndex = 4
        '
        'btnSalvar
        '
        Me.btnSalvar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalvar.Location = New System.Drawing.Point(974, 6)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(84, 23)
        Me.btnSalvar.TabIndex = 1
        Me.btnSalvar.Text = "&Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'pnl_Rodape
        '
        Me.pnl_Rodape.AutoSize = True
        Me.pnl_Rodape.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Rodape.Location = New System.Drawing.Point(0, 725)
        Me.pnl_Rodape.Name = "pnl_Rodape"
        Me.pnl_Rodape.Size = New System.Drawing.Size(1160, 0)
        Me.pnl_Rodape.TabIndex = 17
        '
        'pnlInfoNatureza
        '
        Me.pnlInfoNatureza.AutoScroll = True
        Me.pnlInfoNatureza.BackColor = System.Drawing.Color.White
        Me.pnlInfoNatureza.Controls.Add(Me.tlpInfoNatureza)
        Me.pnlInfoNatureza.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInfoNatureza.Location = New System.Drawing.Point(0, 0)
        Me.pnlInfoNatureza.Name = "pnlInfoNatureza"
        Me.pnlInfoNatureza.Padding = New System.Windows.Forms.Padding(8)
        Me.pnlInfoNatureza.Size = New System.Drawing.Size(572, 690)
        Me.pnlInfoNatureza.TabIndex = 108
        '
        'tlpInfoNatureza
        '
        Me.tlpInfoNatureza.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpInfoNatureza.ColumnCount = 1
        Me.tlpInfoNatureza.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpInfoNatureza.Controls.Add(Me.Panel6, 0, 7)
        Me.tlpInfoNatureza.Controls.Add(Me.Panel5, 0, 6)
        Me.tlpInfoNatureza.Controls.Add(Me.Panel4, 0, 5)
        Me.tlpInfoNatureza.Controls.Add(Me.Panel3, 0, 4)
        Me.tlpInfoNatureza.Controls.Add(Me.Panel2, 0, 3)
        Me.tlpInfoNatureza.Controls.Add(Me.Panel1, 0, 2)
        Me.tlpInfoNatureza.Controls.Add(Me.Panel7, 0, 1)
        Me.tlpInfoNatureza.Controls.Add(Me.Panel0, 0, 0)
        Me.tlpInfoNatureza.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpInfoNatureza.Location = New System.Drawing.Point(8, 8)
        Me.tlpInfoNatureza.Name = "tlpInfoNatureza"
        Me.tlpInfoNatureza.RowCount = 8
        Me.tlpInfoNatureza.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpInfoNatureza.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpInfoNatureza.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpInfoNatureza.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpInfoNatureza.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpInfoNatureza.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpInfoNatureza.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpInfoNatureza.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpInfoNatureza.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpInfoNatureza.Size = New System.Drawing.Size(556, 674)
        Me.tlpInfoNatureza.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label179)
        Me.Panel6.Controls.Add(Me.btnRegraBaseImpostoSeletivo)
        Me.Panel6.Controls.Add(Me.txtRegraBaseImpostoSeletivo)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(3, 185)
        Me.Panel6.MaximumSize = New System.Drawing.Size(0, 26)
        Me.Panel6.MinimumSize = New System.Drawing.Size(0, 26)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(548, 26)
        Me.Panel6.TabIndex = 8
        '
        'Label179
        '
        Me.Label179.AutoSize = True
        Me.Label179.Location = New System.Drawing.Point(8, 6)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(197, 13)
        Me.Label179.TabIndex = 445
        Me.Label179.Tag = "tag_Regra_Base_Imposto_Seletivo"
        Me.Label179.Text = "Regra Base de Cálculo Imposto Seletivo"
        '
        'btnRegraBaseImpostoSeletivo
        '
        Me.btnRegraBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegraBaseImpostoSeletivo.Location = New System.Drawing.Point(508, 2)
        Me.btnRegraBaseImpostoSeletivo.Name = "btnRegraBaseImpostoSeletivo"
        Me.btnRegraBaseImpostoSeletivo.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraBaseImpostoSeletivo.TabIndex = 444
        Me.btnRegraBaseImpostoSeletivo.Tag = "tag_Regra_Base_Imposto_Seletivo"
        Me.btnRegraBaseImpostoSeletivo.Text = "..."
        Me.btnRegraBaseImpostoSeletivo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraBaseImpostoSeletivo.UseVisualStyleBackColor = True
        '
        'txtRegraBaseImpostoSeletivo
        '
        Me.txtRegraBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegraBaseImpostoSeletivo.Location = New System.Drawing.Point(216, 2)
        Me.txtRegraBaseImpostoSeletivo.MaxLength = 150
        Me.txtRegraBaseImpostoSeletivo.Name = "txtRegraBaseImpostoSeletivo"
        Me.txtRegraBaseImpostoSeletivo.Size = New System.Drawing.Size(284, 21)
        Me.txtRegraBaseImpostoSeletivo.TabIndex = 443
        Me.txtRegraBaseImpostoSeletivo.Tag = "tag_Regra_Base_Imposto_Seletivo"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label177)
        Me.Panel5.Controls.Add(Me.cmbCalcularImpostoSeletivo)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(3, 159)
        Me.Panel5.MaximumSize = New System.Drawing.Size(0, 26)
        Me.Panel5.MinimumSize = New System.Drawing.Size(0, 26)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(548, 26)
        Me.Panel5.TabIndex = 7
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.Location = New System.Drawing.Point(8, 6)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(128, 13)
        Me.Label177.TabIndex = 233
        Me.Label177.Tag = ""
        Me.Label177.Text = "Calcular Imposto Seletivo"
        '
        'cmbCalcularImpostoSeletivo
        '
        Me.cmbCalcularImpostoSeletivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcularImpostoSeletivo.FormattingEnabled = True
        Me.cmbCalcularImpostoSeletivo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCalcularImpostoSeletivo.Location = New System.Drawing.Point(216, 2)
        Me.cmbCalcularImpostoSeletivo.Name = "cmbCalcularImpostoSeletivo"
        Me.cmbCalcularImpostoSeletivo.Size = New System.Drawing.Size(60, 21)
        Me.cmbCalcularImpostoSeletivo.TabIndex = 232
        Me.cmbCalcularImpostoSeletivo.Tag = "tag_Mostrar_LMP"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label182)
        Me.Panel4.Controls.Add(Me.btnRegraBaseIBSCBS)
        Me.Panel4.Controls.Add(Me.txtRegraBaseIBSCBS)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 133)
        Me.Panel4.MaximumSize = New System.Drawing.Size(0, 26)
        Me.Panel4.MinimumSize = New System.Drawing.Size(0, 26)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(548, 26)
        Me.Panel4.TabIndex = 6
        '
        'Label182
        '
        Me.Label182.AutoSize = True
        Me.Label182.Location = New System.Drawing.Point(8, 6)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(156, 13)
        Me.Label182.TabIndex = 446
        Me.Label182.Tag = "tag_Regra_Base_IBSCBS"
        Me.Label182.Text = "Regra Base de Cálculo IBS/CBS"
        '
        'btnRegraBaseIBSCBS
        '
        Me.btnRegraBaseIBSCBS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegraBaseIBSCBS.Location = New System.Drawing.Point(508, 2)
        Me.btnRegraBaseIBSCBS.Name = "btnRegraBaseIBSCBS"
        Me.btnRegraBaseIBSCBS.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraBaseIBSCBS.TabIndex = 445
        Me.btnRegraBaseIBSCBS.Tag = "tag_Regra_Base_IBSCBS"
        Me.btnRegraBaseIBSCBS.Text = "..."
        Me.btnRegraBaseIBSCBS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraBaseIBSCBS.UseVisualStyleBackColor = True
        '
        'txtRegraBaseIBSCBS
        '
        Me.txtRegraBaseIBSCBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegraBaseIBSCBS.Location = New System.Drawing.Point(216, 2)
        Me.txtRegraBaseIBSCBS.MaxLength = 150
        Me.txtRegraBaseIBSCBS.Name = "txtRegraBaseIBSCBS"
        Me.txtRegraBaseIBSCBS.Size = New System.Drawing.Size(284, 21)
        Me.txtRegraBaseIBSCBS.TabIndex = 444
        Me.txtRegraBaseIBSCBS.Tag = "tag_Regra_Base_IBSCBS"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label176)
        Me.Panel3.Controls.Add(Me.cmbCalcularCBS)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 107)
        Me.Panel3.MaximumSize = New System.Drawing.Size(0, 26)
        Me.Panel3.MinimumSize = New System.Drawing.Size(0, 26)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(548, 26)
        Me.Panel3.TabIndex = 5
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.Location = New System.Drawing.Point(8, 6)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(67, 13)
        Me.Label176.TabIndex = 233
        Me.Label176.Tag = ""
        Me.Label176.Text = "Calcular CBS"
        '
        'cmbCalcularCBS
        '
        Me.cmbCalcularCBS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcularCBS.FormattingEnabled = True
        Me.cmbCalcularCBS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCalcularCBS.Location = New System.Drawing.Point(216, 2)
        Me.cmbCalcularCBS.Name = "cmbCalcularCBS"
        Me.cmbCalcularCBS.Size = New System.Drawing.Size(60, 21)
        Me.cmbCalcularCBS.TabIndex = 232
        Me.cmbCalcularCBS.Tag = "tag_Mostrar_LMP"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label178)
        Me.Panel2.Controls.Add(Me.cmbCalcularIBSMunicipal)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 81)
        Me.Panel2.MaximumSize = New System.Drawing.Size(0, 26)
        Me.Panel2.MinimumSize = New System.Drawing.Size(0, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(548, 26)
        Me.Panel2.TabIndex = 4
        '
        'Label178
        '
        Me.Label178.AutoSize = True
        Me.Label178.Location = New System.Drawing.Point(8, 6)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(110, 13)
        Me.Label178.TabIndex = 233
        Me.Label178.Tag = ""
        Me.Label178.Text = "Calcular IBS Municipal"
        '
        'cmbCalcularIBSMunicipal
        '
        Me.cmbCalcularIBSMunicipal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcularIBSMunicipal.FormattingEnabled = True
        Me.cmbCalcularIBSMunicipal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCalcularIBSMunicipal.Location = New System.Drawing.Point(216, 2)
        Me.cmbCalcularIBSMunicipal.Name = "cmbCalcularIBSMunicipal"
        Me.cmbCalcularIBSMunicipal.Size = New System.Drawing.Size(60, 21)
        Me.cmbCalcularIBSMunicipal.TabIndex = 232
        Me.cmbCalcularIBSMunicipal.Tag = "tag_Mostrar_LMP"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label181)
        Me.Panel1.Controls.Add(Me.cmbCalcularIBSUf)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 55)
        Me.Panel1.MaximumSize = New System.Drawing.Size(0, 26)
        Me.Panel1.MinimumSize = New System.Drawing.Size(0, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(548, 26)
        Me.Panel1.TabIndex = 3
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Location = New System.Drawing.Point(8, 6)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(80, 13)
        Me.Label181.TabIndex = 163
        Me.Label181.Tag = ""
        Me.Label181.Text = "Calcular IBS UF"
        '
        'cmbCalcularIBSUf
        '
        Me.cmbCalcularIBSUf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcularIBSUf.FormattingEnabled = True
        Me.cmbCalcularIBSUf.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCalcularIBSUf.Location = New System.Drawing.Point(216, 2)
        Me.cmbCalcularIBSUf.Name = "cmbCalcularIBSUf"
        Me.cmbCalcularIBSUf.Size = New System.Drawing.Size(60, 21)
        Me.cmbCalcularIBSUf.TabIndex = 162
        Me.cmbCalcularIBSUf.Tag = "tag_ISIMP"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txtCodigoIndicadorOperacao)
        Me.Panel7.Controls.Add(Me.lblCodigoIndicadorOperacao)
        Me.Panel7.Controls.Add(Me.btnCodigoIndicadorOperacao)
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(3, 29)
        Me.Panel7.MaximumSize = New System.Drawing.Size(0, 26)
        Me.Panel7.MinimumSize = New System.Drawing.Size(0, 26)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(548, 26)
        Me.Panel7.TabIndex = 2
        '
        'txtCodigoIndicadorOperacao
        '
        Me.txtCodigoIndicadorOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoIndicadorOperacao.Location = New System.Drawing.Point(216, 2)
        Me.txtCodigoIndicadorOperacao.MaxLength = 150
        Me.txtCodigoIndicadorOperacao.Name = "txtCodigoIndicadorOperacao"
        Me.txtCodigoIndicadorOperacao.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigoIndicadorOperacao.TabIndex = 437
        Me.txtCodigoIndicadorOperacao.Tag = ""
        Me.txtCodigoIndicadorOperacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCodigoIndicadorOperacao
        '
        Me.lblCodigoIndicadorOperacao.AutoSize = True
        Me.lblCodigoIndicadorOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCodigoIndicadorOperacao.Location = New System.Drawing.Point(317, 6)
        Me.lblCodigoIndicadorOperacao.Name = "lblCodigoIndicadorOperacao"
        Me.lblCodigoIndicadorOperacao.Size = New System.Drawing.Size(153, 13)
        Me.lblCodigoIndicadorOperacao.TabIndex = 436
        Me.lblCodigoIndicadorOperacao.Tag = ""
        Me.lblCodigoIndicadorOperacao.Text = "INDICADOR DA OPERAÇÃO"
        '
        'btnCodigoIndicadorOperacao
        '
        Me.btnCodigoIndicadorOperacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCodigoIndicadorOperacao.Location = New System.Drawing.Point(284, 2)
        Me.btnCodigoIndicadorOperacao.Name = "btnCodigoIndicadorOperacao"
        Me.btnCodigoIndicadorOperacao.Size = New System.Drawing.Size(25, 23)
        Me.btnCodigoIndicadorOperacao.TabIndex = 434
        Me.btnCodigoIndicadorOperacao.Tag = ""
        Me.btnCodigoIndicadorOperacao.Text = "..."
        Me.btnCodigoIndicadorOperacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCodigoIndicadorOperacao.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(153, 13)
        Me.Label2.TabIndex = 435
        Me.Label2.Tag = ""
        Me.Label2.Text = "Código Indicador da Operação"
        '
        'Panel0
        '
        Me.Panel0.Controls.Add(Me.txtClassificacaoTributariaIBSCBS)
        Me.Panel0.Controls.Add(Me.lblClassificacaoTributariaIBSCBS)
        Me.Panel0.Controls.Add(Me.btnClassificacaoTributariaIBSCBS)
        Me.Panel0.Controls.Add(Me.Label180)
        Me.Panel0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel0.Location = New System.Drawing.Point(3, 3)
        Me.Panel0.MaximumSize = New System.Drawing.Size(0, 26)
        Me.Panel0.MinimumSize = New System.Drawing.Size(0, 26)
        Me.Panel0.Name = "Panel0"
        Me.Panel0.Size = New System.Drawing.Size(548, 26)
        Me.Panel0.TabIndex = 1
        '
        'txtClassificacaoTributariaIBSCBS
        '
        Me.txtClassificacaoTributariaIBSCBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClassificacaoTributariaIBSCBS.Location = New System.Drawing.Point(216, 2)
        Me.txtClassificacaoTributariaIBSCBS.MaxLength = 150
        Me.txtClassificacaoTributariaIBSCBS.Name = "txtClassificacaoTributariaIBSCBS"
        Me.txtClassificacaoTributariaIBSCBS.Size = New System.Drawing.Size(60, 21)
        Me.txtClassificacaoTributariaIBSCBS.TabIndex = 437
        Me.txtClassificacaoTributariaIBSCBS.Tag = ""
        Me.txtClassificacaoTributariaIBSCBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblClassificacaoTributariaIBSCBS
        '
        Me.lblClassificacaoTributariaIBSCBS.AutoSize = True
        Me.lblClassificacaoTributariaIBSCBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblClassificacaoTributariaIBSCBS.Location = New System.Drawing.Point(317, 6)
        Me.lblClassificacaoTributariaIBSCBS.Name = "lblClassificacaoTributariaIBSCBS"
        Me.lblClassificacaoTributariaIBSCBS.Size = New System.Drawing.Size(216, 13)
        Me.lblClassificacaoTributariaIBSCBS.TabIndex = 436
        Me.lblClassificacaoTributariaIBSCBS.Tag = ""
        Me.lblClassificacaoTributariaIBSCBS.Text = "CLASSIFICAÇÃO TRIBUTARIA IBS CBS"
        '
        'btnClassificacaoTributariaIBSCBS
        '
        Me.btnClassificacaoTributariaIBSCBS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClassificacaoTributariaIBSCBS.Location = New System.Drawing.Point(284, 2)
        Me.btnClassificacaoTributariaIBSCBS.Name = "btnClassificacaoTributariaIBSCBS"
        Me.btnClassificacaoTributariaIBSCBS.Size = New System.Drawing.Size(25, 23)
        Me.btnClassificacaoTributariaIBSCBS.TabIndex = 434
        Me.btnClassificacaoTributariaIBSCBS.Tag = ""
        Me.btnClassificacaoTributariaIBSCBS.Text = "..."
        Me.btnClassificacaoTributariaIBSCBS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClassificacaoTributariaIBSCBS.UseVisualStyleBackColor = True
        '
        'Label180
        '
        Me.Label180.AutoSize = True
        Me.Label180.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label180.Location = New System.Drawing.Point(8, 6)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(159, 13)
        Me.Label180.TabIndex = 435
        Me.Label180.Tag = ""
        Me.Label180.Text = "Classificação Tributária IBS/CBS"
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.AutoSize = True
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1160, 0)
        Me.pnl_Cabecalho.TabIndex = 107
        '
        'btn_ExibirProdutos
        '
        Me.btn_ExibirProdutos.Checked = True
        Me.btn_ExibirProdutos.CheckOnClick = True
        Me.btn_ExibirProdutos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btn_ExibirProdutos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_ExibirProdutos.Image = CType(resources.GetObject("btn_ExibirProdutos.Image"), System.Drawing.Image)
        Me.btn_ExibirProdutos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ExibirProdutos.Name = "btn_ExibirProdutos"
        Me.btn_ExibirProdutos.Size = New System.Drawing.Size(23, 22)
        Me.btn_ExibirProdutos.Text = "Exibir Produtos Ativos/Inativos"
        '
        'mnu_Produtos
        '
        Me.mnu_Produtos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Produtos_Natureza_Multipla, Me.mnu_Produtos_Unidades_Conversao_Multipla, Me.mnu_Produtos_Unidade_Medida})
        Me.mnu_Produtos.Name = "mnu_Produtos"
        Me.mnu_Produtos.Size = New System.Drawing.Size(397, 70)
        '
        'mnu_Produtos_Natureza_Multipla
        '
        Me.mnu_Produtos_Natureza_Multipla.Name = "mnu_Produtos_Natureza_Multipla"
        Me.mnu_Produtos_Natureza_Multipla.Size = New System.Drawing.Size(396, 22)
        Me.mnu_Produtos_Natureza_Multipla.Text = "Informar Natureza para Produtos Selecionados"
        '
        'mnu_Produtos_Unidades_Conversao_Multipla
        '
        Me.mnu_Produtos_Unidades_Conversao_Multipla.Name = "mnu_Produtos_Unidades_Conversao_Multipla"
        Me.mnu_Produtos_Unidades_Conversao_Multipla.Size = New System.Drawing.Size(396, 22)
        Me.mnu_Produtos_Unidades_Conversao_Multipla.Text = "Informar Unidades de Conversão para Produtos Selecionados"
        '
        'mnu_Produtos_Unidade_Medida
        '
        Me.mnu_Produtos_Unidade_Medida.Name = "mnu_Produtos_Unidade_Medida"
        Me.mnu_Produtos_Unidade_Medida.Size = New System.Drawing.Size(396, 22)
        Me.mnu_Produtos_Unidade_Medida.Text = "Cadastrar Unidade de Conversão"
        '
        'dgv_Natureza
        '
        Me.dgv_Natureza.AllowUserToAddRows = False
        Me.dgv_Natureza.AllowUserToDeleteRows = False
        Me.dgv_Natureza.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Natureza.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Natureza.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodigoCme, Me.DescricaoCme, Me.CodigoClassificacaoTributariaIbsCbs})
        Me.dgv_Natureza.ContextMenuStrip = Me.mnu_Produtos
        Me.dgv_Natureza.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Natureza.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Natureza.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Natureza.Name = "dgv_Natureza"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Natureza.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Natureza.RowTemplate.Height = 16
        Me.dgv_Natureza.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Natureza.Size = New System.Drawing.Size(572, 690)
        Me.dgv_Natureza.TabIndex = 108
        '
        'CodigoCme
        '
        Me.CodigoCme.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CodigoCme.DataPropertyName = "CodigoCme"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CodigoCme.DefaultCellStyle = DataGridViewCellStyle4
        Me.CodigoCme.FillWeight = 10.15228!
        Me.CodigoCme.HeaderText = "Cód."
        Me.CodigoCme.Name = "CodigoCme"
        Me.CodigoCme.Width = 75
        '
        'DescricaoCme
        '
        Me.DescricaoCme.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescricaoCme.DataPropertyName = "DescricaoCme"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DescricaoCme.DefaultCellStyle = DataGridViewCellStyle5
        Me.DescricaoCme.HeaderText = "Natureza"
        Me.DescricaoCme.Name = "DescricaoCme"
        '
        'CodigoClassificacaoTributariaIbsCbs
        '
        Me.CodigoClassificacaoTributariaIbsCbs.HeaderText = "CodigoClassificacaoTributariaIbsCbs"
        Me.CodigoClassificacaoTributariaIbsCbs.Name = "CodigoClassificacaoTributariaIbsCbs"
        Me.CodigoClassificacaoTributariaIbsCbs.Visible = False
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 3
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.Controls.Add(Me.pnlLeft, 0, 0)
        Me.tlpMain.Controls.Add(Me.pnlSpacer, 1, 0)
        Me.tlpMain.Controls.Add(Me.pnlRight, 2, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 1
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(1160, 690)
        Me.tlpMain.TabIndex = 109
        '
        'pnlLeft
        '
        Me.pnlLeft.Controls.Add(Me.dgv_Natureza)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(572, 690)
        Me.pnlLeft.TabIndex = 110
        '
        'pnlSpacer
        '
        Me.pnlSpacer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSpacer.Location = New System.Drawing.Point(572, 0)
        Me.pnlSpacer.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlSpacer.Name = "pnlSpacer"
        Me.pnlSpacer.Size = New System.Drawing.Size(16, 690)
        Me.pnlSpacer.TabIndex = 112
        '
        'pnlRight
        '
        Me.pnlRight.AutoScroll = True
        Me.pnlRight.Controls.Add(Me.pnlInfoNatureza)
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRight.Location = New System.Drawing.Point(588, 0)
        Me.pnlRight.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(572, 690)
        Me.pnlRight.TabIndex = 111
        '
        'frm_ReformaTributaria
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1160, 725)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Rodape)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_ReformaTributaria"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reforma Tributária"
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnlInfoNatureza.ResumeLayout(False)
        Me.tlpInfoNatureza.ResumeLayout(False)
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
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel0.ResumeLayout(False)
        Me.Panel0.PerformLayout()
        Me.mnu_Produtos.ResumeLayout(False)
        CType(Me.dgv_Natureza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpMain.ResumeLayout(False)
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlRight.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnl_Rodape As Panel
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents btnFechar As Button
    Friend WithEvents mnu_Produtos As ContextMenuStrip
    Friend WithEvents pnl_Cabecalho As Panel
    Friend WithEvents pnlInfoNatureza As Panel
    Friend WithEvents tlpInfoNatureza As TableLayoutPanel
    Friend WithEvents dgv_Natureza As DataGridView
    Friend WithEvents mnu_Produtos_Natureza_Multipla As ToolStripMenuItem
    Friend WithEvents mnu_Produtos_Unidades_Conversao_Multipla As ToolStripMenuItem
    Friend WithEvents mnu_Produtos_Unidade_Medida As ToolStripMenuItem
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents pnlLeft As Panel
    Friend WithEvents pnlRight As Panel
    Friend WithEvents pnlSpacer As Panel
    Friend WithEvents btn_ExibirProdutos As ToolStripButton
    Friend WithEvents btnSalvar As Button
    Friend WithEvents Panel0 As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtClassificacaoTributariaIBSCBS As TextBox
    Friend WithEvents lblClassificacaoTributariaIBSCBS As Label
    Friend WithEvents btnClassificacaoTributariaIBSCBS As Button
    Friend WithEvents Label180 As Label
    Friend WithEvents Label181 As Label
    Friend WithEvents cmbCalcularIBSUf As ComboBox
    Friend WithEvents Label178 As Label
    Friend WithEvents cmbCalcularIBSMunicipal As ComboBox
    Friend WithEvents Label176 As Label
    Friend WithEvents cmbCalcularCBS As ComboBox
    Friend WithEvents Label182 As Label
    Friend WithEvents btnRegraBaseIBSCBS As Button
    Friend WithEvents txtRegraBaseIBSCBS As TextBox
    Friend WithEvents Label177 As Label
    Friend WithEvents cmbCalcularImpostoSeletivo As ComboBox
    Friend WithEvents Label179 As Label
    Friend WithEvents btnRegraBaseImpostoSeletivo As Button
    Friend WithEvents txtRegraBaseImpostoSeletivo As TextBox
    Friend WithEvents CodigoCme As DataGridViewTextBoxColumn
    Friend WithEvents DescricaoCme As DataGridViewTextBoxColumn
    Friend WithEvents CodigoClassificacaoTributariaIbsCbs As DataGridViewTextBoxColumn
    Friend WithEvents txtCodigoIndicadorOperacao As TextBox
    Friend WithEvents lblCodigoIndicadorOperacao As Label
    Friend WithEvents btnCodigoIndicadorOperacao As Button
    Friend WithEvents Label2 As Label
End Class
