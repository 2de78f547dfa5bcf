<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PesqCME
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' Search filters (field, method, text) with the tool bar on top, the result grid below and the status bar at the bottom.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnl_Filtros_Pesquisa = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txt_Texto = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Metodo = New System.Windows.Forms.ComboBox()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_MultiSelecao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SITTRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OPERACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CFOP_C = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CFOP_FORA_CONTRIBUINTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ICMS_C = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CFOP_DENTRO_NAO_CONTRIBUINTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CFOP_FORA_NAO_CONTRIBUINTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ICMS_NC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_INFORMAR_CONTA_CTB_ENTRADAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_PIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_COFINS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_EXTENSAO_CONTABIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_EXTENSAO_CONTABIL_AVISTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_MultiSelecao, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Informacao, Me.btn_Sair})
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        For Each Botao As System.Windows.Forms.ToolStripButton In New System.Windows.Forms.ToolStripButton() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_MultiSelecao, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.btn_Informacao, Me.btn_Sair}
            Botao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Next
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_MultiSelecao.Name = "btn_MultiSelecao"
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Sair.Name = "btn_Sair"
        Me.pnl_Filtros_Pesquisa.Controls.AddRange(New System.Windows.Forms.Control() {Me.Nav_Bar, Me.txt_Texto, Me.Label3, Me.cmb_Metodo, Me.cmb_Campos, Me.Label2, Me.Label1})
        Me.pnl_Filtros_Pesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtros_Pesquisa.Name = "pnl_Filtros_Pesquisa"
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(984, 96)
        Me.Panel2.Controls.Add(Me.dgv_Pesquisa)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Name = "Panel2"
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 47)
        Me.Label1.Text = "Campo"
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 71)
        Me.Label2.Text = "Método"
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(246, 52)
        Me.Label3.Text = "Texto"
        Me.cmb_Campos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Campos.Items.AddRange(New Object() {"CÓDIGO", "NOME", "EXTENSÃO CONTÁBIL A PRAZO", "EXTENSÃO CONTÁBIL À VISTA", "CFOP DUF CONTRIBUINTE", "CFOP FUF CONTRIBUINTE", "CFOP DUF NÃO CONTRIBUINTE", "CFOP FUF NÃO CONTRIBUINTE"})
        Me.cmb_Campos.Location = New System.Drawing.Point(61, 44)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Metodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo.Items.AddRange(New Object() {"INICIANDO EM", "CONTENDO"})
        Me.cmb_Metodo.Location = New System.Drawing.Point(61, 68)
        Me.cmb_Metodo.Name = "cmb_Metodo"
        Me.cmb_Metodo.Size = New System.Drawing.Size(173, 21)
        Me.txt_Texto.Location = New System.Drawing.Point(249, 68)
        Me.txt_Texto.Name = "txt_Texto"
        Me.txt_Texto.Size = New System.Drawing.Size(478, 21)
        Me.txt_Texto.TabIndex = 0
        Me.sta_Info.Items.Add(Me.st_Pesquisa)
        Me.sta_Info.Name = "sta_Info"
        Me.st_Pesquisa.Name = "st_Pesquisa"
        Me.st_Pesquisa.Spring = True
        Me.st_Pesquisa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_CME, Me.DS_CME, Me.DS_SITTRIBUTARIA, Me.DS_OPERACAO, Me.DS_CFOP_C, Me.DS_CFOP_FORA_CONTRIBUINTE, Me.X_ICMS_C, Me.DS_CFOP_DENTRO_NAO_CONTRIBUINTE, Me.DS_CFOP_FORA_NAO_CONTRIBUINTE, Me.X_ICMS_NC, Me.X_ESTOQUE, Me.X_INFORMAR_CONTA_CTB_ENTRADAS, Me.X_PIS, Me.X_COFINS, Me.DS_EXTENSAO_CONTABIL, Me.DS_EXTENSAO_CONTABIL_AVISTA})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.MultiSelect = False
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CD_CME.Name = "CD_CME"
        Me.CD_CME.DataPropertyName = "CD_CME"
        Me.CD_CME.HeaderText = "Cód. Cme"
        Me.DS_CME.Name = "DS_CME"
        Me.DS_CME.DataPropertyName = "DS_CME"
        Me.DS_CME.HeaderText = "Cme"
        Me.DS_SITTRIBUTARIA.Name = "DS_SITTRIBUTARIA"
        Me.DS_SITTRIBUTARIA.DataPropertyName = "DS_SITTRIBUTARIA"
        Me.DS_SITTRIBUTARIA.HeaderText = "Sittributaria"
        Me.DS_OPERACAO.Name = "DS_OPERACAO"
        Me.DS_OPERACAO.DataPropertyName = "DS_OPERACAO"
        Me.DS_OPERACAO.HeaderText = "Operacao"
        Me.DS_CFOP_C.Name = "DS_CFOP_C"
        Me.DS_CFOP_C.DataPropertyName = "DS_CFOP_C"
        Me.DS_CFOP_C.HeaderText = "Cfop C"
        Me.DS_CFOP_FORA_CONTRIBUINTE.Name = "DS_CFOP_FORA_CONTRIBUINTE"
        Me.DS_CFOP_FORA_CONTRIBUINTE.DataPropertyName = "DS_CFOP_FORA_CONTRIBUINTE"
        Me.DS_CFOP_FORA_CONTRIBUINTE.HeaderText = "Cfop Fora Contribuinte"
        Me.X_ICMS_C.Name = "X_ICMS_C"
        Me.X_ICMS_C.DataPropertyName = "X_ICMS_C"
        Me.X_ICMS_C.HeaderText = "Icms C"
        Me.DS_CFOP_DENTRO_NAO_CONTRIBUINTE.Name = "DS_CFOP_DENTRO_NAO_CONTRIBUINTE"
        Me.DS_CFOP_DENTRO_NAO_CONTRIBUINTE.DataPropertyName = "DS_CFOP_DENTRO_NAO_CONTRIBUINTE"
        Me.DS_CFOP_DENTRO_NAO_CONTRIBUINTE.HeaderText = "Cfop Dentro Nao Contribuinte"
        Me.DS_CFOP_FORA_NAO_CONTRIBUINTE.Name = "DS_CFOP_FORA_NAO_CONTRIBUINTE"
        Me.DS_CFOP_FORA_NAO_CONTRIBUINTE.DataPropertyName = "DS_CFOP_FORA_NAO_CONTRIBUINTE"
        Me.DS_CFOP_FORA_NAO_CONTRIBUINTE.HeaderText = "Cfop Fora Nao Contribuinte"
        Me.X_ICMS_NC.Name = "X_ICMS_NC"
        Me.X_ICMS_NC.DataPropertyName = "X_ICMS_NC"
        Me.X_ICMS_NC.HeaderText = "Icms Nc"
        Me.X_ESTOQUE.Name = "X_ESTOQUE"
        Me.X_ESTOQUE.DataPropertyName = "X_ESTOQUE"
        Me.X_ESTOQUE.HeaderText = "Estoque"
        Me.X_INFORMAR_CONTA_CTB_ENTRADAS.Name = "X_INFORMAR_CONTA_CTB_ENTRADAS"
        Me.X_INFORMAR_CONTA_CTB_ENTRADAS.DataPropertyName = "X_INFORMAR_CONTA_CTB_ENTRADAS"
        Me.X_INFORMAR_CONTA_CTB_ENTRADAS.HeaderText = "Informar Conta Ctb Entradas"
        Me.X_PIS.Name = "X_PIS"
        Me.X_PIS.DataPropertyName = "X_PIS"
        Me.X_PIS.HeaderText = "Pis"
        Me.X_COFINS.Name = "X_COFINS"
        Me.X_COFINS.DataPropertyName = "X_COFINS"
        Me.X_COFINS.HeaderText = "Cofins"
        Me.DS_EXTENSAO_CONTABIL.Name = "DS_EXTENSAO_CONTABIL"
        Me.DS_EXTENSAO_CONTABIL.DataPropertyName = "DS_EXTENSAO_CONTABIL"
        Me.DS_EXTENSAO_CONTABIL.HeaderText = "Extensao Contabil"
        Me.DS_EXTENSAO_CONTABIL_AVISTA.Name = "DS_EXTENSAO_CONTABIL_AVISTA"
        Me.DS_EXTENSAO_CONTABIL_AVISTA.DataPropertyName = "DS_EXTENSAO_CONTABIL_AVISTA"
        Me.DS_EXTENSAO_CONTABIL_AVISTA.HeaderText = "Extensao Contabil Avista"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 475)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.KeyPreview = True
        Me.Name = "frm_PesqCME"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pesquisa Natureza de Operação"
    End Sub


    Friend WithEvents pnl_Filtros_Pesquisa As System.Windows.Forms.Panel
    Friend WithEvents txt_Texto As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Metodo As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Campos As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_MultiSelecao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents sta_Info As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
   Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents CD_CME As DataGridViewTextBoxColumn
    Friend WithEvents DS_CME As DataGridViewTextBoxColumn
    Friend WithEvents DS_SITTRIBUTARIA As DataGridViewTextBoxColumn
    Friend WithEvents DS_OPERACAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CFOP_C As DataGridViewTextBoxColumn
    Friend WithEvents DS_CFOP_FORA_CONTRIBUINTE As DataGridViewTextBoxColumn
    Friend WithEvents X_ICMS_C As DataGridViewTextBoxColumn
    Friend WithEvents DS_CFOP_DENTRO_NAO_CONTRIBUINTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CFOP_FORA_NAO_CONTRIBUINTE As DataGridViewTextBoxColumn
    Friend WithEvents X_ICMS_NC As DataGridViewTextBoxColumn
    Friend WithEvents X_ESTOQUE As DataGridViewTextBoxColumn
    Friend WithEvents X_INFORMAR_CONTA_CTB_ENTRADAS As DataGridViewTextBoxColumn
    Friend WithEvents X_PIS As DataGridViewTextBoxColumn
    Friend WithEvents X_COFINS As DataGridViewTextBoxColumn
    Friend WithEvents DS_EXTENSAO_CONTABIL As DataGridViewTextBoxColumn
    Friend WithEvents DS_EXTENSAO_CONTABIL_AVISTA As DataGridViewTextBoxColumn
End Class
