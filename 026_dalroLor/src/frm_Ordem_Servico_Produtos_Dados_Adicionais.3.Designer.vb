Partial Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_Operador_Raspagem As System.Windows.Forms.TextBox
    Friend WithEvents btn_Operador_Raspagem As System.Windows.Forms.Button
    Friend WithEvents lbl_Operador_Raspagem As System.Windows.Forms.Label
    Friend WithEvents txt_Obs_NDI As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_DtSaida_NDI As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrSaida_NDI As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_Operador_NDI As System.Windows.Forms.TextBox
    Friend WithEvents btn_Operador_NDI As System.Windows.Forms.Button
    Friend WithEvents lbl_Operador_NDI As System.Windows.Forms.Label
    Friend WithEvents txt_DtSaida_Escareacao As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrSaida_Escareacao As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txt_Operador_Escareacao As System.Windows.Forms.TextBox
    Friend WithEvents btn_Operador_Escareacao As System.Windows.Forms.Button
    Friend WithEvents lbl_Operador_Escareacao As System.Windows.Forms.Label
    Friend WithEvents txt_Obs_Cimentacao As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txt_DtSaida_Cimentacao As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrSaida_Cimentacao As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txt_Operador_Cimentacao As System.Windows.Forms.TextBox
    Friend WithEvents btn_Operador_Cimentacao As System.Windows.Forms.Button
    Friend WithEvents lbl_Operador_Cimentacao As System.Windows.Forms.Label
    Friend WithEvents txt_Obs_Conserto As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txt_Manchao_Quatro_Conserto As System.Windows.Forms.TextBox
    Friend WithEvents txt_Manchao_Tres_Conserto As System.Windows.Forms.TextBox

End Class
