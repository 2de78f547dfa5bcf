<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Orcamentos_Cancelar_Dados_Automaticos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Orcamentos_Cancelar_Dados_Automaticos))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmb_Gerar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_CodFilial_NFe = New System.Windows.Forms.Label()
        Me.lbl_NrDanfe_Impressas = New System.Windows.Forms.Label()
        Me.lbl_Serie_NF = New System.Windows.Forms.Label()
        Me.lbl_Codigo_Lancamento_NF = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CHAVE_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_NFE_RETORNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SERIE_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ERRO_VALIDACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.sta_Info.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 239)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1031, 0)
        Me.Panel2.TabIndex = 17
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 217)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1031, 22)
        Me.sta_Info.TabIndex = 3
        Me.sta_Info.Text = "StatusStrip1"
        '
        'st_Pesquisa
        '
        Me.st_Pesquisa.AutoSize = False
        Me.st_Pesquisa.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Pesquisa.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.st_Pesquisa.Name = "st_Pesquisa"
        Me.st_Pesquisa.Size = New System.Drawing.Size(400, 17)
        Me.st_Pesquisa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator5})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1031, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'cmb_Gerar
        '
        Me.cmb_Gerar.Location = New System.Drawing.Point(937, 5)
        Me.cmb_Gerar.Name = "cmb_Gerar"
        Me.cmb_Gerar.Size = New System.Drawing.Size(86, 23)
        Me.cmb_Gerar.TabIndex = 0
        Me.cmb_Gerar.Text = "&Cancelar"
        Me.cmb_Gerar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lbl_CodFilial_NFe)
        Me.Panel1.Controls.Add(Me.lbl_NrDanfe_Impressas)
        Me.Panel1.Controls.Add(Me.lbl_Serie_NF)
        Me.Panel1.Controls.Add(Me.lbl_Codigo_Lancamento_NF)
        Me.Panel1.Controls.Add(Me.cmb_Gerar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 182)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1031, 35)
        Me.Panel1.TabIndex = 2
        '
        'lbl_CodFilial_NFe
        '
        Me.lbl_CodFilial_NFe.AutoSize = True
        Me.lbl_CodFilial_NFe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CodFilial_NFe.Location = New System.Drawing.Point(479, 11)
        Me.lbl_CodFilial_NFe.Name = "lbl_CodFilial_NFe"
        Me.lbl_CodFilial_NFe.Size = New System.Drawing.Size(112, 13)
        Me.lbl_CodFilial_NFe.TabIndex = 253
        Me.lbl_CodFilial_NFe.Text = "CODIGO FILIAL NFE"
        Me.lbl_CodFilial_NFe.Visible = False
        '
        'lbl_NrDanfe_Impressas
        '
        Me.lbl_NrDanfe_Impressas.AutoSize = True
        Me.lbl_NrDanfe_Impressas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrDanfe_Impressas.Location = New System.Drawing.Point(313, 11)
        Me.lbl_NrDanfe_Impressas.Name = "lbl_NrDanfe_Impressas"
        Me.lbl_NrDanfe_Impressas.Size = New System.Drawing.Size(160, 13)
        Me.lbl_NrDanfe_Impressas.TabIndex = 252
        Me.lbl_NrDanfe_Impressas.Text = "NUMERO DANFE IMPRESSAS"
        Me.lbl_NrDanfe_Impressas.Visible = False
        '
        'lbl_Serie_NF
        '
        Me.lbl_Serie_NF.AutoSize = True
        Me.lbl_Serie_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie_NF.Location = New System.Drawing.Point(179, 11)
        Me.lbl_Serie_NF.Name = "lbl_Serie_NF"
        Me.lbl_Serie_NF.Size = New System.Drawing.Size(114, 13)
        Me.lbl_Serie_NF.TabIndex = 251
        Me.lbl_Serie_NF.Text = "SERIE NOTA FISCAL"
        Me.lbl_Serie_NF.Visible = False
        '
        'lbl_Codigo_Lancamento_NF
        '
        Me.lbl_Codigo_Lancamento_NF.AutoSize = True
        Me.lbl_Codigo_Lancamento_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Codigo_Lancamento_NF.Location = New System.Drawing.Point(12, 11)
        Me.lbl_Codigo_Lancamento_NF.Name = "lbl_Codigo_Lancamento_NF"
        Me.lbl_Codigo_Lancamento_NF.Size = New System.Drawing.Size(144, 13)
        Me.lbl_Codigo_Lancamento_NF.TabIndex = 250
        Me.lbl_Codigo_Lancamento_NF.Text = "CODIGO LANCAMENTO NF"
        Me.lbl_Codigo_Lancamento_NF.Visible = False
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FILIAL, Me.CD_LANCAMENTO, Me.DS_LANCAMENTO, Me.NR_DOCUMENTO, Me.DS_STATUS, Me.CD_STATUS_NFE, Me.DS_STATUS_NFE, Me.DS_ORIGEM, Me.NR_CHAVE_NFE, Me.CD_STATUS_NFE_RETORNO, Me.CD_SERIE_NF, Me.DS_ERRO_VALIDACAO, Me.BTN_VISUALIZAR_FALHA_VALIDACAO})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 25)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1031, 157)
        Me.dgv_Pesquisa.TabIndex = 1
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 35
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "Codigo"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_LANCAMENTO.FillWeight = 10.15228!
        Me.CD_LANCAMENTO.HeaderText = "Código"
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Width = 75
        '
        'DS_LANCAMENTO
        '
        Me.DS_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_LANCAMENTO.DataPropertyName = "Descricao"
        Me.DS_LANCAMENTO.FillWeight = 189.8477!
        Me.DS_LANCAMENTO.HeaderText = "Tipo Lançamento Cancelar"
        Me.DS_LANCAMENTO.Name = "DS_LANCAMENTO"
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "Documento"
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.Width = 85
        '
        'DS_STATUS
        '
        Me.DS_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS.DataPropertyName = "Status"
        Me.DS_STATUS.HeaderText = "Status"
        Me.DS_STATUS.Name = "DS_STATUS"
        Me.DS_STATUS.Width = 85
        '
        'CD_STATUS_NFE
        '
        Me.CD_STATUS_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS_NFE.DataPropertyName = "CodigoStatusNFe"
        Me.CD_STATUS_NFE.HeaderText = "Cód."
        Me.CD_STATUS_NFE.Name = "CD_STATUS_NFE"
        Me.CD_STATUS_NFE.Width = 55
        '
        'DS_STATUS_NFE
        '
        Me.DS_STATUS_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_NFE.DataPropertyName = "StatusNFe"
        Me.DS_STATUS_NFE.HeaderText = "Status NF-e"
        Me.DS_STATUS_NFE.Name = "DS_STATUS_NFE"
        Me.DS_STATUS_NFE.Width = 150
        '
        'DS_ORIGEM
        '
        Me.DS_ORIGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ORIGEM.DataPropertyName = "Origem"
        Me.DS_ORIGEM.HeaderText = "Origem"
        Me.DS_ORIGEM.Name = "DS_ORIGEM"
        Me.DS_ORIGEM.Visible = False
        '
        'NR_CHAVE_NFE
        '
        Me.NR_CHAVE_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CHAVE_NFE.DataPropertyName = "Chave"
        Me.NR_CHAVE_NFE.HeaderText = "Chave NF-e"
        Me.NR_CHAVE_NFE.Name = "NR_CHAVE_NFE"
        Me.NR_CHAVE_NFE.Visible = False
        '
        'CD_STATUS_NFE_RETORNO
        '
        Me.CD_STATUS_NFE_RETORNO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS_NFE_RETORNO.DataPropertyName = "StatusRetornoNFe"
        Me.CD_STATUS_NFE_RETORNO.HeaderText = "Status NF-e"
        Me.CD_STATUS_NFE_RETORNO.Name = "CD_STATUS_NFE_RETORNO"
        Me.CD_STATUS_NFE_RETORNO.Visible = False
        '
        'CD_SERIE_NF
        '
        Me.CD_SERIE_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERIE_NF.DataPropertyName = "SerieNF"
        Me.CD_SERIE_NF.HeaderText = "Série NF"
        Me.CD_SERIE_NF.Name = "CD_SERIE_NF"
        Me.CD_SERIE_NF.Visible = False
        '
        'DS_ERRO_VALIDACAO
        '
        Me.DS_ERRO_VALIDACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ERRO_VALIDACAO.DataPropertyName = "ErroValidacao"
        Me.DS_ERRO_VALIDACAO.HeaderText = "Erro Validacao"
        Me.DS_ERRO_VALIDACAO.Name = "DS_ERRO_VALIDACAO"
        Me.DS_ERRO_VALIDACAO.Visible = False
        '
        'BTN_VISUALIZAR_FALHA_VALIDACAO
        '
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO.DataPropertyName = "BTN_VISUALIZAR_FALHA_VALIDACAO"
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO.HeaderText = "-"
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO.Name = "BTN_VISUALIZAR_FALHA_VALIDACAO"
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO.Width = 65
        '
        'frm_Orcamentos_Cancelar_Dados_Automaticos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1031, 239)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Orcamentos_Cancelar_Dados_Automaticos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cancelar Dados Automáticos - Tipo de Orçamento"
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As Panel
    Friend WithEvents sta_Info As StatusStrip
    Friend WithEvents st_Pesquisa As ToolStripStatusLabel
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents cmb_Gerar As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents dgv_Pesquisa As DataGridView
    Friend WithEvents lbl_NrDanfe_Impressas As Label
    Friend WithEvents lbl_Serie_NF As Label
    Friend WithEvents lbl_Codigo_Lancamento_NF As Label
    Friend WithEvents lbl_CodFilial_NFe As Label
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_NFE As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_NFE As DataGridViewTextBoxColumn
    Friend WithEvents DS_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_CHAVE_NFE As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_NFE_RETORNO As DataGridViewTextBoxColumn
    Friend WithEvents CD_SERIE_NF As DataGridViewTextBoxColumn
    Friend WithEvents DS_ERRO_VALIDACAO As DataGridViewTextBoxColumn
    Friend WithEvents BTN_VISUALIZAR_FALHA_VALIDACAO As DataGridViewButtonColumn
End Class
