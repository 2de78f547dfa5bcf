Partial Class frm_Contratos_Gestao_Valores_Variaveis
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents dgv_Detalhamento As DataGridView
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents st_Status As ToolStripStatusLabel
    Friend WithEvents txt_DtInicial As TextBox
    Friend WithEvents txt_DtFinal As TextBox
    Friend WithEvents lab_DtFinal As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents btn_Imprimir As ToolStripDropDownButton
    Friend WithEvents btn_Imprimir_Normal As ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Todos As ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Selecionados As ToolStripMenuItem
    Friend WithEvents txt_Referente As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents lbl_Obra As Label
    Friend WithEvents txt_Obra As TextBox
    Friend WithEvents btn_Obra As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_VlMateriais As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txt_NrContrato As TextBox
    Friend WithEvents btn_Vendedor As Button
    Friend WithEvents lbl_Vendedor As Label
    Friend WithEvents txt_Vendedor As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txt_Codigo_Auxiliar As TextBox

    Friend WithEvents lkb_Servico As LinkLabel
    Friend WithEvents lkb_Vendedor As LinkLabel
    Friend WithEvents lkb_Obra As LinkLabel
    Friend WithEvents lkb_Entidade As LinkLabel
    Friend WithEvents CD_VALOR_VARIAVEL As DataGridViewTextBoxColumn
    Friend WithEvents CD_SERVICO As DataGridViewTextBoxColumn
    Friend WithEvents DS_SERVICO As DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_INICIO As DataGridViewTextBoxColumn
    Friend WithEvents DT_FIM As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As DataGridViewTextBoxColumn
    Friend WithEvents btn_Copiar As ToolStripButton
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtValorConvertido As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents lkb_Contrato As LinkLabel
End Class
