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
