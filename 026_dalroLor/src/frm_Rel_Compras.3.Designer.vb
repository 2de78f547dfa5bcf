Partial Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_CME As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents lab_Produto As System.Windows.Forms.Label
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Grupo_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Grupo_Entidade As System.Windows.Forms.Button
    Friend WithEvents lab_Grupo_Entidade As System.Windows.Forms.Label
    Friend WithEvents txt_Grupo_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Grupo As System.Windows.Forms.Label
    Friend WithEvents btn_Grupo As System.Windows.Forms.Button
    Friend WithEvents lab_Grupo As System.Windows.Forms.Label
    Friend WithEvents txt_Grupo As System.Windows.Forms.TextBox
    Friend WithEvents txt_SubGrupo As System.Windows.Forms.TextBox
    Friend WithEvents lab_SubGrupo As System.Windows.Forms.Label
    Friend WithEvents btn_SubGrupo As System.Windows.Forms.Button
    Friend WithEvents lbl_SubGrupo As System.Windows.Forms.Label
    Friend WithEvents txt_Localizacao_Estoque_Cadastro As System.Windows.Forms.TextBox
    Friend WithEvents lab_Localizacao_Estoque_Cadastro As System.Windows.Forms.Label
    Friend WithEvents btn_Localizacao_Estoque_Cadastro As System.Windows.Forms.Button
    Friend WithEvents lbl_Localizacao_Estoque_Cadastro As System.Windows.Forms.Label
    Friend WithEvents cmb_Modo_Impressao As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_Lote As System.Windows.Forms.Label
    Friend WithEvents btn_Lote As System.Windows.Forms.Button
    Friend WithEvents lab_Lote As System.Windows.Forms.Label
    Friend WithEvents txt_Lote As System.Windows.Forms.TextBox
    Friend WithEvents lab_Data_Filtrar As System.Windows.Forms.Label
    Friend WithEvents cmb_Data_Filtrar As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Status As System.Windows.Forms.Label
    Friend WithEvents btn_Status As System.Windows.Forms.Button
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents txt_Status As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents txt_CFOP As System.Windows.Forms.TextBox
    Friend WithEvents lab_CFOP As System.Windows.Forms.Label
    Friend WithEvents txt_Marca As System.Windows.Forms.TextBox
    Friend WithEvents lab_Marca As System.Windows.Forms.Label
    Friend WithEvents btn_Marca As System.Windows.Forms.Button
    Friend WithEvents lbl_Marca As System.Windows.Forms.Label
End Class
