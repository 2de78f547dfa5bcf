Partial Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_HrEntrada_Aplicacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txt_HrEntrada_Enchimento As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txt_HrEntrada_Inspecao_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents txt_HrEntrada_Montagem As System.Windows.Forms.TextBox
    Friend WithEvents X_Tentativa_Cinco_Tipo_Servico As System.Windows.Forms.CheckBox
    Friend WithEvents X_Tentativa_Quatro_Tipo_Servico As System.Windows.Forms.CheckBox
    Friend WithEvents X_Tentativa_Tres_Tipo_Servico As System.Windows.Forms.CheckBox
    Friend WithEvents X_Tentativa_Dois_Tipo_Servico As System.Windows.Forms.CheckBox
    Friend WithEvents X_Tentativa_Hum_Tipo_Servico As System.Windows.Forms.CheckBox
    Friend WithEvents gb_Preparacao_Banda As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Desenho_Preparacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents btn_Desenho_Preparacao_Banda As System.Windows.Forms.Button
    Friend WithEvents lbl_Desenho_Preparacao_Banda As System.Windows.Forms.Label
    Friend WithEvents txt_NrLargura_Coxim_Preparacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents txt_Coxim_Preparacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents btn_Coxim_Preparacao_Banda As System.Windows.Forms.Button
    Friend WithEvents lbl_Coxim_Preparacao_Banda As System.Windows.Forms.Label
    Friend WithEvents txt_NrComprimento_Preparacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents txt_NrCircunferencia_Preparacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents txt_HrEntrada_Preparacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents txt_DtPreparacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrSaida_Preparacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents txt_Operador_Preparacao_Banda As System.Windows.Forms.TextBox
    Friend WithEvents btn_Operador_Preparacao_Banda As System.Windows.Forms.Button
End Class
