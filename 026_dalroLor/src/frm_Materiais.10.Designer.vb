Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_NrIndice As System.Windows.Forms.TextBox
    Friend WithEvents btn_Apagar As System.Windows.Forms.Button
    Friend WithEvents img_Foto As System.Windows.Forms.PictureBox
    Friend WithEvents btn_Localizar As System.Windows.Forms.Button
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Ativo As System.Windows.Forms.ComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents cmb_IsentoCofins As System.Windows.Forms.ComboBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents cmb_IsentoPis As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_CaminhoImagem As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents cmb_Origem As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents cmb_Dacon As System.Windows.Forms.ComboBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents cmb_Incentivo_Fiscal As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Historico As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txt_Valor_Pauta As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents cmb_Agrotoxico As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Agrotoxico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_FichaTecnica As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_II As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Classificacao As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents btn_Classificacao As System.Windows.Forms.Button
    Friend WithEvents lbl_Classificacao As System.Windows.Forms.Label
    Friend WithEvents txt_NrCertificado As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txt_UFCertificado As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents cmb_SitTributariaECF As System.Windows.Forms.ComboBox
    Friend WithEvents mnu_Historico_Markup As System.Windows.Forms.ToolStripMenuItem

End Class
