Partial Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Operador_Montagem As System.Windows.Forms.TextBox
    Friend WithEvents btn_Operador_Montagem As System.Windows.Forms.Button
    Friend WithEvents lbl_Operador_Montagem As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents txt_NrAR_Envelopamento As System.Windows.Forms.TextBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents txt_NrProt_Envelopamento As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txt_NrEnv_Envelopamento As System.Windows.Forms.TextBox
    Friend WithEvents txt_Obs_Envelopamento As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txt_DtSaida_Envelopamento As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txt_Operador_Envelopamento As System.Windows.Forms.TextBox
    Friend WithEvents btn_Operador_Envelopamento As System.Windows.Forms.Button
    Friend WithEvents lbl_Operador_Envelopamento As System.Windows.Forms.Label
    Friend WithEvents txt_Obs_Aplicacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txt_DtSaida_Aplicacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txt_Operador_Aplicacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents btn_Operador_Aplicacao_Banda As System.Windows.Forms.Button
    Friend WithEvents lbl_Operador_Aplicacao_Banda As System.Windows.Forms.Label
    Friend WithEvents txt_Obs_Enchimento As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txt_DtSaida_Enchimento As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txt_Operador_Enchimento As System.Windows.Forms.TextBox
    Friend WithEvents btn_Operador_Enchimento As System.Windows.Forms.Button
    Friend WithEvents lbl_Operador_Enchimento As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents txt_Tempo_Vulcanizacao_Inspecao_Final As System.Windows.Forms.TextBox
    Friend WithEvents txt_Obs_Inspecao_Final As System.Windows.Forms.TextBox
End Class
