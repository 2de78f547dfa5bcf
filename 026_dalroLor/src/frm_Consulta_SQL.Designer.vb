<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Consulta_SQL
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
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Consulta_SQL))
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
    Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel
    Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton
    Me.btn_Executar_SQL = New System.Windows.Forms.ToolStripButton
    Me.btn_Exporta_Consulta_txt = New System.Windows.Forms.ToolStripButton
    Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton
    Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton
    Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator
    Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox
    Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator
    Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton
    Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton
    Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator
    Me.btn_Sair = New System.Windows.Forms.ToolStripButton
    Me.cmb_SQL = New System.Windows.Forms.ToolStripComboBox
    Me.txt_Script = New System.Windows.Forms.TextBox
    Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView
    CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Nav_Bar.SuspendLayout()
    CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Nav_Bar
    '
    Me.Nav_Bar.AddNewItem = Nothing
    Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
    Me.Nav_Bar.DeleteItem = Nothing
    Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Executar_SQL, Me.btn_Exporta_Consulta_txt, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Sair, Me.cmb_SQL})
    Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
    Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
    Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
    Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
    Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
    Me.Nav_Bar.Name = "Nav_Bar"
    Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
    Me.Nav_Bar.Size = New System.Drawing.Size(977, 25)
    Me.Nav_Bar.TabIndex = 0
    Me.Nav_Bar.Text = "BindingNavigator1"
    '
    'BindingNavigatorCountItem
    '
    Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
    Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
    Me.BindingNavigatorCountItem.Text = "of {0}"
    Me.BindingNavigatorCountItem.ToolTipText = "Total de Registros Encontrados"
    '
    'btn_Ajuda
    '
    Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
    Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Ajuda.Name = "btn_Ajuda"
    Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
    '
    'btn_Executar_SQL
    '
    Me.btn_Executar_SQL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Executar_SQL.Image = CType(resources.GetObject("btn_Executar_SQL.Image"), System.Drawing.Image)
    Me.btn_Executar_SQL.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Executar_SQL.Name = "btn_Executar_SQL"
    Me.btn_Executar_SQL.Size = New System.Drawing.Size(23, 22)
    Me.btn_Executar_SQL.ToolTipText = "Executar Script SQL"
    '
    'btn_Exporta_Consulta_txt
    '
    Me.btn_Exporta_Consulta_txt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Exporta_Consulta_txt.Image = CType(resources.GetObject("btn_Exporta_Consulta_txt.Image"), System.Drawing.Image)
    Me.btn_Exporta_Consulta_txt.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Exporta_Consulta_txt.Name = "btn_Exporta_Consulta_txt"
    Me.btn_Exporta_Consulta_txt.Size = New System.Drawing.Size(23, 22)
    Me.btn_Exporta_Consulta_txt.Text = "Exportar .txt"
    Me.btn_Exporta_Consulta_txt.ToolTipText = "Gerar arquivo de texto"
    '
    'BindingNavigatorMoveFirstItem
    '
    Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
    Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
    Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
    Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
    Me.BindingNavigatorMoveFirstItem.Text = "Move first"
    '
    'BindingNavigatorMovePreviousItem
    '
    Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
    Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
    Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
    Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
    Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
    '
    'BindingNavigatorSeparator
    '
    Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
    Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
    '
    'BindingNavigatorPositionItem
    '
    Me.BindingNavigatorPositionItem.AccessibleName = "Position"
    Me.BindingNavigatorPositionItem.AutoSize = False
    Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
    Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
    Me.BindingNavigatorPositionItem.Text = "0"
    Me.BindingNavigatorPositionItem.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.BindingNavigatorPositionItem.ToolTipText = "Posição Atual"
    '
    'BindingNavigatorSeparator1
    '
    Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
    Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
    '
    'BindingNavigatorMoveNextItem
    '
    Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
    Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
    Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
    Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
    Me.BindingNavigatorMoveNextItem.Text = "Move next"
    '
    'BindingNavigatorMoveLastItem
    '
    Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
    Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
    Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
    Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
    Me.BindingNavigatorMoveLastItem.Text = "Move last"
    '
    'BindingNavigatorSeparator2
    '
    Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
    Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
    '
    'btn_Sair
    '
    Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
    Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Sair.Name = "btn_Sair"
    Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
    '
    'cmb_SQL
    '
    Me.cmb_SQL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmb_SQL.Items.AddRange(New Object() {"Listar Usuários Logados", "Listar Clientes", "Listar Fornecedores", "Listar Transportadores", "Listar Vendedores", "Listar Funcionários", "Listar Produtos", "Listar Serviços", "Listar Títulos a Receber sem Parcelas", "Listar Parcelas sem Títulos a Receber", "Listar Estações de Trabalho x Aplicações Abertas", "Listar Espaço Físico Tabelas BD"})
    Me.cmb_SQL.Name = "cmb_SQL"
    Me.cmb_SQL.Size = New System.Drawing.Size(350, 25)
    '
    'txt_Script
    '
    Me.txt_Script.Dock = System.Windows.Forms.DockStyle.Top
    Me.txt_Script.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Script.Location = New System.Drawing.Point(0, 25)
    Me.txt_Script.Multiline = True
    Me.txt_Script.Name = "txt_Script"
    Me.txt_Script.Size = New System.Drawing.Size(977, 120)
    Me.txt_Script.TabIndex = 1
    '
    'dgv_Pesquisa
    '
    Me.dgv_Pesquisa.AllowUserToAddRows = False
    Me.dgv_Pesquisa.AllowUserToDeleteRows = False
    Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
    Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
    Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 145)
    Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle1
    Me.dgv_Pesquisa.RowTemplate.Height = 16
    Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgv_Pesquisa.Size = New System.Drawing.Size(977, 326)
    Me.dgv_Pesquisa.TabIndex = 2
    '
    'frm_Consulta_SQL
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(977, 471)
    Me.Controls.Add(Me.dgv_Pesquisa)
    Me.Controls.Add(Me.txt_Script)
    Me.Controls.Add(Me.Nav_Bar)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.KeyPreview = True
    Me.Name = "frm_Consulta_SQL"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Consulta Banco de Dados"
    CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Nav_Bar.ResumeLayout(False)
    Me.Nav_Bar.PerformLayout()
    CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Nav_Bar As System.Windows.Forms.BindingNavigator
  Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
  Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
  Friend WithEvents btn_Executar_SQL As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
  Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
  Friend WithEvents txt_Script As System.Windows.Forms.TextBox
  Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
  Friend WithEvents cmb_SQL As System.Windows.Forms.ToolStripComboBox
  Friend WithEvents btn_Exporta_Consulta_txt As System.Windows.Forms.ToolStripButton
End Class
