Partial Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents txt_Laudo_Inspecao_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents txt_DtSaida_Inspecao_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents txt_Operador_Inspecao_Final As System.Windows.Forms.TextBox
    Friend WithEvents btn_Operador_Inspecao_Final As System.Windows.Forms.Button
    Friend WithEvents lbl_Operador_Inspecao_Final As System.Windows.Forms.Label
    Friend WithEvents txt_HrSaida_Vulcanizacao As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrSaida_Montagem As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrSaida_Envelopamento As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrSaida_Aplicacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrSaida_Enchimento As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrSaida_Inspecao_Final As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrEntrada_Limpeza As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_HrEntrada_Raspagem As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_HrEntrada_NDI As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txt_HrEntrada_Escareacao As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txt_HrEntrada_Cimentacao As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txt_HrEntrada_Conserto As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents txt_HrEntrada_Vulcanizacao As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents txt_HrEntrada_Envelopamento As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
End Class
