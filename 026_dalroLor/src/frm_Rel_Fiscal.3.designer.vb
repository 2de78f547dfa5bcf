Partial Class frm_Rel_Fiscal
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btn_TipoDoc As System.Windows.Forms.Button
    Friend WithEvents lbl_TipoDoc As System.Windows.Forms.Label
    Friend WithEvents lbl_CME As System.Windows.Forms.Label
    Friend WithEvents btn_CME As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_CME As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents lab_Produto As System.Windows.Forms.Label
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Localizacao_Estoque_Cadastro As System.Windows.Forms.TextBox
    Friend WithEvents lab_Localizacao_Estoque_Cadastro As System.Windows.Forms.Label
    Friend WithEvents btn_Localizacao_Estoque_Cadastro As System.Windows.Forms.Button
    Friend WithEvents lbl_Localizacao_Estoque_Cadastro As System.Windows.Forms.Label
    Friend WithEvents cmb_Modo_Impressao As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents txt_CFOP As TextBox
    Friend WithEvents lab_CFOP As Label
    Friend WithEvents txt_SerieNF As TextBox
    Friend WithEvents btn_SerieNF As Button
    Friend WithEvents lbl_SerieNF As Label
    Friend WithEvents lab_SerieNF As Label
    Friend WithEvents txt_SubGrupo As TextBox
    Friend WithEvents lab_SubGrupo As Label
    Friend WithEvents btn_SubGrupo As Button
    Friend WithEvents lbl_SubGrupo As Label
    Friend WithEvents lbl_UF As Label
    Friend WithEvents btn_UF As Button
    Friend WithEvents lab_UF As Label
    Friend WithEvents txt_UF As TextBox
    Friend WithEvents txt_Grupo As TextBox
    Friend WithEvents lab_Grupo As Label
    Friend WithEvents btn_Grupo As Button
    Friend WithEvents lbl_Grupo As Label
    Friend WithEvents txt_Tipo_Embalagem As TextBox
    Friend WithEvents btn_Tipo_Embalagem As Button
    Friend WithEvents lbl_Tipo_Embalagem As Label
    Friend WithEvents lab_Tipo_Embalagem As Label
    Friend WithEvents cmb_Exibir_Cupom_Fiscal As ComboBox
    Friend WithEvents lab_Exibir_Cupom_Fiscal As Label
End Class
