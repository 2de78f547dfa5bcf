Partial Class frm_Empresa
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label44 As Label
    Friend WithEvents lbl_Conta_CTB_Adto_Fornecedor As Label
    Friend WithEvents btn_Conta_CTB_Adto_Fornecedor As Button
    Friend WithEvents lab_Conta_CTB_Adto_Fornecedor As Label
    Friend WithEvents txt_Conta_CTB_Adto_Fornecedor As TextBox
    Friend WithEvents Label40 As Label
    Friend WithEvents cmb_Conta_Adto_Fornecedor As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cmb_Observacao_Servico_Retido As ComboBox
    Friend WithEvents grb_DRE_Gerencial As GroupBox
    Friend WithEvents txt_Provisao_CSLL As TextBox
    Friend WithEvents Label37 As Label
    Friend WithEvents txt_Despesas_Gerais As TextBox
    Friend WithEvents Label36 As Label
    Friend WithEvents txt_Despesas_Financeiras As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents txt_Despesas_Administrativas As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents txt_Despesas_Venda As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo As TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents cmb_Metodo_Gerar_LeiTransparencia As ComboBox
    Friend WithEvents gb_Configuracoes_Tarifa_TEF As GroupBox
    Friend WithEvents Label19 As Label
    Friend WithEvents txt_ContaGerencial As TextBox
    Friend WithEvents lbl_ContaGerencial As Label
    Friend WithEvents btn_ContaGerencial As Button
    Friend WithEvents labelCentroCusto As Label
    Friend WithEvents txtCentroCusto As TextBox
    Friend WithEvents lblCentroCusto As Label
    Friend WithEvents btnCentroCusto As Button
    Friend WithEvents txt_Conta_Corrente_Tarifa_TEF As TextBox
    Friend WithEvents lbl_Historico_Tarifa_TEF As Label
    Friend WithEvents txt_Conta_Contabil_Tarifa_TEF As TextBox
    Friend WithEvents btn_Historico_Tarifa_TEF As Button
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents btn_Conta_Contabil_Tarifa_TEF As Button
End Class
