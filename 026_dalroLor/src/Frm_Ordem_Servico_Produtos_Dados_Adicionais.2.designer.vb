Partial Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    Friend WithEvents X_Excesso_Escareacao As System.Windows.Forms.CheckBox
    Friend WithEvents X_BTW_Escareacao As System.Windows.Forms.CheckBox
    Friend WithEvents X_BSW_Escareacao As System.Windows.Forms.CheckBox
    Friend WithEvents X_BGW_Escareacao As System.Windows.Forms.CheckBox
    Friend WithEvents gb_Conserto As System.Windows.Forms.GroupBox
    Friend WithEvents X_Reforco_Conserto As System.Windows.Forms.RadioButton
    Friend WithEvents X_Vazado_Conserto As System.Windows.Forms.RadioButton
    Friend WithEvents X_Temperatura_Inspecao_Final As System.Windows.Forms.CheckBox
    Friend WithEvents X_Pressao_Inspecao_Final As System.Windows.Forms.CheckBox
    Friend WithEvents X_DPC_Inspecao_Final As System.Windows.Forms.CheckBox
    Friend WithEvents X_Recusado_Inspecao_Final As System.Windows.Forms.CheckBox
    Friend WithEvents X_Reprocessar_Inspecao_Final As System.Windows.Forms.CheckBox
    Friend WithEvents X_Ok_Inspecao_Final As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Operador_Limpeza As System.Windows.Forms.TextBox
    Friend WithEvents btn_Operador_Limpeza As System.Windows.Forms.Button
    Friend WithEvents lbl_Operador_Limpeza As System.Windows.Forms.Label
    Friend WithEvents txt_DtSaida_Limpeza As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrSaida_Limpeza As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_OBS_Limpeza As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_Laudo_Inspecao_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Sulco_Inspecao_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Lonas_Inspecao_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Operador_Inspecao_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents btn_Operador_Inspecao_Inicial As System.Windows.Forms.Button
    Friend WithEvents lbl_Operador_Inspecao_Inicial As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txt_NrComprimento_Raspagem As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txt_NrLargura_Raspagem As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txt_NrRaio_Raspagem As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_DtSaida_Raspagem As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrSaida_Raspagem As System.Windows.Forms.TextBox
End Class
