<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Compras_Solicitacao_Transferencias_Controle_Lotes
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Compras_Solicitacao_Transferencias_Controle_Lotes))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnl_Conteudo = New System.Windows.Forms.Panel()
        Me.labelProdutos = New System.Windows.Forms.Label()
        Me.dgv_Produtos = New System.Windows.Forms.DataGridView()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.SeparadorUm = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.SeperadorDois = New System.Windows.Forms.ToolStripSeparator()
        Me.pnl_Rodape = New System.Windows.Forms.Panel()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn_SelecionarQuantidadesLote = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Principal.SuspendLayout()
        Me.pnl_Conteudo.SuspendLayout()
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Rodape.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Principal
        '
        Me.pnl_Principal.Controls.Add(Me.pnl_Conteudo)
        Me.pnl_Principal.Controls.Add(Me.bar_Menu)
        Me.pnl_Principal.Controls.Add(Me.pnl_Rodape)
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(818, 301)
        Me.pnl_Principal.TabIndex = 0
        '
        'pnl_Conteudo
        '
        Me.pnl_Conteudo.Controls.Add(Me.labelProdutos)
        Me.pnl_Conteudo.Controls.Add(Me.dgv_Produtos)
        Me.pnl_Conteudo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Conteudo.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Conteudo.Name = "pnl_Conteudo"
        Me.pnl_Conteudo.Size = New System.Drawing.Size(818, 244)
        Me.pnl_Conteudo.TabIndex = 5
        '
        'labelProdutos
        '
        Me.labelProdutos.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelProdutos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.labelProdutos.Location = New System.Drawing.Point(0, 0)
        Me.labelProdutos.Name = "labelProdutos"
        Me.labelProdutos.Size = New System.Drawing.Size(818, 20)
        Me.labelProdutos.TabIndex = 4
        Me.labelProdutos.Tag = ""
        Me.labelProdutos.Text = " Produtos"
        Me.labelProdutos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgv_Produtos
        '
        Me.dgv_Produtos.AllowUserToAddRows = False
        Me.dgv_Produtos.AllowUserToDeleteRows = False
        Me.dgv_Produtos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Produtos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Produtos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Produtos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.NR_QUANTIDADE, Me.CD_LOTE, Me.DS_LOTE, Me.btn_SelecionarQuantidadesLote, Me.DS_UNIDADE})
        Me.dgv_Produtos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Produtos.Location = New System.Drawing.Point(7, 22)
        Me.dgv_Produtos.MultiSelect = False
        Me.dgv_Produtos.Name = "dgv_Produtos"
        Me.dgv_Produtos.ReadOnly = True
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Produtos.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Produtos.RowTemplate.Height = 16
        Me.dgv_Produtos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Produtos.Size = New System.Drawing.Size(804, 221)
        Me.dgv_Produtos.TabIndex = 3
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Informacao, Me.SeparadorUm, Me.btn_Sair, Me.SeperadorDois})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(818, 25)
        Me.bar_Menu.TabIndex = 4
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        '
        'SeparadorUm
        '
        Me.SeparadorUm.Name = "SeparadorUm"
        Me.SeparadorUm.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'SeperadorDois
        '
        Me.SeperadorDois.Name = "SeperadorDois"
        Me.SeperadorDois.Size = New System.Drawing.Size(6, 25)
        '
        'pnl_Rodape
        '
        Me.pnl_Rodape.Controls.Add(Me.cmd_Ok)
        Me.pnl_Rodape.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Rodape.Location = New System.Drawing.Point(0, 269)
        Me.pnl_Rodape.Name = "pnl_Rodape"
        Me.pnl_Rodape.Size = New System.Drawing.Size(818, 32)
        Me.pnl_Rodape.TabIndex = 3
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(728, 3)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(84, 23)
        Me.cmd_Ok.TabIndex = 3
        Me.cmd_Ok.Text = "&Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM.Frozen = True
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.ReadOnly = True
        Me.CD_ITEM.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CD_ITEM.Width = 50
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL.Frozen = True
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 50
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_MATERIAL.Frozen = True
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.MinimumWidth = 100
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        Me.DS_MATERIAL.Width = 356
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N5"
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_QUANTIDADE.Frozen = True
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.ReadOnly = True
        '
        'CD_LOTE
        '
        Me.CD_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LOTE.DataPropertyName = "CD_LOTE"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LOTE.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_LOTE.Frozen = True
        Me.CD_LOTE.HeaderText = "Cód."
        Me.CD_LOTE.Name = "CD_LOTE"
        Me.CD_LOTE.ReadOnly = True
        Me.CD_LOTE.Width = 50
        '
        'DS_LOTE
        '
        Me.DS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOTE.DataPropertyName = "DS_LOTE"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_LOTE.DefaultCellStyle = DataGridViewCellStyle7
        Me.DS_LOTE.Frozen = True
        Me.DS_LOTE.HeaderText = "Lote"
        Me.DS_LOTE.Name = "DS_LOTE"
        Me.DS_LOTE.ReadOnly = True
        Me.DS_LOTE.Width = 120
        '
        'btn_SelecionarQuantidadesLote
        '
        Me.btn_SelecionarQuantidadesLote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.btn_SelecionarQuantidadesLote.DataPropertyName = "DS_SELECIONAR_QUANTIDADES_LOTE"
        Me.btn_SelecionarQuantidadesLote.HeaderText = ""
        Me.btn_SelecionarQuantidadesLote.Name = "btn_SelecionarQuantidadesLote"
        Me.btn_SelecionarQuantidadesLote.ReadOnly = True
        Me.btn_SelecionarQuantidadesLote.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.btn_SelecionarQuantidadesLote.Width = 5
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_UNIDADE.DefaultCellStyle = DataGridViewCellStyle8
        Me.DS_UNIDADE.HeaderText = "Unidade"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.ReadOnly = True
        Me.DS_UNIDADE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DS_UNIDADE.Visible = False
        '
        'frm_Compras_Solicitacao_Transferencias_Controle_Lotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(818, 301)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Compras_Solicitacao_Transferencias_Controle_Lotes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gerenciamento de Lotes"
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.pnl_Conteudo.ResumeLayout(False)
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Rodape.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents pnl_Rodape As Panel
    Friend WithEvents cmd_Ok As Button
    Friend WithEvents pnl_Conteudo As Panel
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents SeparadorUm As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents SeperadorDois As ToolStripSeparator
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents dgv_Produtos As DataGridView
    Friend WithEvents labelProdutos As Label
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents btn_SelecionarQuantidadesLote As DataGridViewButtonColumn
    Friend WithEvents DS_UNIDADE As DataGridViewTextBoxColumn
End Class
