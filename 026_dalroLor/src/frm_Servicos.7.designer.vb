Partial Class frm_Servicos
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Vl_Minimo_Ret_ISS As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents btn_PesqRegra_Custo_Final As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Observacao_Servico As System.Windows.Forms.TextBox
    Friend WithEvents txt_IRRF As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cidade As System.Windows.Forms.Label
    Friend WithEvents btn_Cidade As System.Windows.Forms.Button
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txt_Cidade As System.Windows.Forms.TextBox
    Friend WithEvents txt_INSS_Servico As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txt_Vl_Minimo_Ret_IRRF_PF As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_Vl_Minimo_Ret_IRRF As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents btn_Regra_Base_Calculo_INSS As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Base_Calculo_INSS As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btn_Regra_Base_Calculo_ISS As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Base_Calculo_ISS As System.Windows.Forms.TextBox
    Friend WithEvents txt_Unidade As System.Windows.Forms.TextBox
    Friend WithEvents btn_Unidade As System.Windows.Forms.Button
    Friend WithEvents lbl_Unidade As System.Windows.Forms.Label
    Friend WithEvents lbl_Centro_Custo_Venda As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo_Venda As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txt_Centro_Custo_Venda As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Gerencial_Saida As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Gerencial_Saida As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Gerencial_Saida As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents btn_Regra_Valor_ISS As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Valor_ISS As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
End Class
