Partial Class frm_Rel_Cadastros
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Grupo_Entidade As System.Windows.Forms.Button
    Friend WithEvents lab_Grupo_Entidade As System.Windows.Forms.Label
    Friend WithEvents txt_Grupo_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lab_Status As System.Windows.Forms.Label
    Friend WithEvents cmb_Status As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Usuario_Compromisso As System.Windows.Forms.Label
    Friend WithEvents btn_Usuario_Compromisso As System.Windows.Forms.Button
    Friend WithEvents lab_Usuario_Compromisso As System.Windows.Forms.Label
    Friend WithEvents txt_Usuario_Compromisso As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Regiao As System.Windows.Forms.Label
    Friend WithEvents btn_Regiao As System.Windows.Forms.Button
    Friend WithEvents lab_Regiao As System.Windows.Forms.Label
    Friend WithEvents txt_Regiao As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Abrir_Programa As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_Tipo_Entidade As System.Windows.Forms.Label
    Friend WithEvents cmb_Tipo_Entidade As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnl_Cabecalho As System.Windows.Forms.Panel
    Friend WithEvents pnl_Tipo_Entidade As System.Windows.Forms.Panel
    Friend WithEvents pnl_Status As System.Windows.Forms.Panel
    Friend WithEvents pnl_NrMelhor_Dia As System.Windows.Forms.Panel
    Friend WithEvents pnl_Usuario_Compromisso As System.Windows.Forms.Panel
    Friend WithEvents pnl_Classificacao As System.Windows.Forms.Panel
    Friend WithEvents pnl_Grupo_Entidade As System.Windows.Forms.Panel
    Friend WithEvents pnl_UF As System.Windows.Forms.Panel
    Friend WithEvents pnl_Regiao As System.Windows.Forms.Panel
    Friend WithEvents pnl_Cidade As System.Windows.Forms.Panel
    Friend WithEvents pnl_Tipo As System.Windows.Forms.Panel
    Friend WithEvents pnl_Vendedor As System.Windows.Forms.Panel
    Friend WithEvents pnl_Filial As System.Windows.Forms.Panel
    Friend WithEvents pnl_Entidade As System.Windows.Forms.Panel
    Friend WithEvents pnl_Transportador As System.Windows.Forms.Panel
    Friend WithEvents txt_Transportador As System.Windows.Forms.TextBox
    Friend WithEvents lab_Transportador As System.Windows.Forms.Label
    Friend WithEvents btn_Transportador As System.Windows.Forms.Button
    Friend WithEvents lbl_Transportador As System.Windows.Forms.Label
    Friend WithEvents pnl_Carteira As System.Windows.Forms.Panel
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents lab_Carteira As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents pnl_Vendedor_Indicador_Venda As System.Windows.Forms.Panel
    Friend WithEvents txt_Vendedor_Indicador_Venda As System.Windows.Forms.TextBox
    Friend WithEvents lab_Vendedor_Indicador_Venda As System.Windows.Forms.Label

End Class
