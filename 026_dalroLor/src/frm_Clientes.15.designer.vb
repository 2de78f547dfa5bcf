Partial Class frm_Clientes
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Bairro_Trabalho As System.Windows.Forms.TextBox
    Friend WithEvents Label222 As System.Windows.Forms.Label
    Friend WithEvents txt_Complemento_Trabalho As System.Windows.Forms.TextBox
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents txt_CEP_Trabalho As System.Windows.Forms.TextBox
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents txt_DtAdmissao As System.Windows.Forms.TextBox
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents txt_Estado_Civil As System.Windows.Forms.TextBox
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents txt_RG_UF As System.Windows.Forms.TextBox
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents txt_RG_Orgao_Expedidor As System.Windows.Forms.TextBox
    Friend WithEvents txt_Tipo_Residencia As System.Windows.Forms.TextBox
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents cmb_Enviar_SPC As System.Windows.Forms.ComboBox
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents txt_Pessoa_Contato As System.Windows.Forms.TextBox
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents txt_Telefone_Residencia As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrDDD_Residencia As System.Windows.Forms.TextBox
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents txt_VlFinanciamento As System.Windows.Forms.TextBox
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents txt_VlAluguel As System.Windows.Forms.TextBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents txt_Emprego_Anterior As System.Windows.Forms.TextBox
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents txt_Tempo_Residencia As System.Windows.Forms.TextBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents txt_VlOutras_Rendas As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlSalario As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents txt_Telefone_Trabalho As System.Windows.Forms.TextBox
    Friend WithEvents txt_DDD_Trabalho As System.Windows.Forms.TextBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cidade_Trabalho As System.Windows.Forms.Label
    Friend WithEvents btn_Cidade_Trabalho As System.Windows.Forms.Button
    Friend WithEvents Label81 As System.Windows.Forms.Label
End Class
