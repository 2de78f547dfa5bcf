Partial Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Conta_Corrente_Baixa As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_CTB As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_CTB As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB As System.Windows.Forms.TextBox
    Friend WithEvents gb_Dados_Padrao_Baixa_CR As System.Windows.Forms.GroupBox
    Friend WithEvents gb_Dados_Padrao_Baixa_CP As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Moeda_CP As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_CTB_CP As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente_Baixa_CP As System.Windows.Forms.TextBox
    Friend WithEvents btn_Conta_CTB_CP As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente_Baixa_CP As System.Windows.Forms.Button
    Friend WithEvents txt_Conta_CTB_CP As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Corrente_Baixa_CP As System.Windows.Forms.Label
    Friend WithEvents lbl_Moeda_CP As System.Windows.Forms.Label
    Friend WithEvents txt_Historico_CP As System.Windows.Forms.TextBox
    Friend WithEvents btn_Moeda_CP As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_CP As System.Windows.Forms.Button
    Friend WithEvents lbl_Historico_CP As System.Windows.Forms.Label
    Friend WithEvents cmb_Recalcular_Parcelas As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_Bloquear_Nosso_Numero As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents txt_PrMulta_Mensal As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents txt_PrJuros_Mensal As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents cmb_Controle_Pagamento_Autorizacao As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents lab_Detalhar_Custos_AReceber As Label
    Friend WithEvents cmb_Detalhar_Custos_AReceber As ComboBox
    Friend WithEvents lab_Detalhar_Custos_Contas_APagar As Label
    Friend WithEvents cmb_Detalhar_Custos_Contas_APagar As ComboBox
    Friend WithEvents lab_Detalhar_Custos_Caixa_Diario As Label
    Friend WithEvents cmb_Detalhar_Custos_Caixa_Diario As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents cmb_Custos_CP_CR As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txt_NrFatura_Agrupada As TextBox
End Class
