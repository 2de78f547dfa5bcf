Partial Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

    Friend WithEvents txt_PrMaximo_Desconto As System.Windows.Forms.TextBox
    Friend WithEvents btn_Localizar_Texto As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_Localizar_Texto As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripLabel16 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Oculta_Pesquisa As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Metodo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Habilita_Campos As System.Windows.Forms.ToolStripButton

#End Region

    Friend WithEvents tab_Ajuda As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Acessos_Ajuda As System.Windows.Forms.DataGridView
    Friend WithEvents nav_Bar_Ajuda As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel17 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton61 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton62 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox16 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton63 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton64 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_VlMaximo_Desconto As System.Windows.Forms.TextBox
    Friend WithEvents CD_FORMULARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMULARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_ACESSO As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_VISUALIZAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_INCLUIR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_ALTERAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_EXCLUIR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_METODO As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents X_OCULTA_PESQUISA As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_HABILITA_CAMPOS_FATURAMENTO As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents NR_DIAS_ALTERAR_DADOS_FATURAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CAMPO_ORDENAR_FATURAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn5 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_HABILITA_CAMPOS_FINANCEIRO As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents NR_DIAS_ALTERAR_DADOS_FINANCEIRO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CAMPO_ORDENAR_FINANCEIRO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn6 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn7 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn8 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn9 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn10 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
