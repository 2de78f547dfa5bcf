Partial Class frm_Servicos
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Centro_Custo_Csll_Retido As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Gerencial_Csll_Retido As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Gerencial_Csll_Retido As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Gerencial_Csll_Retido As System.Windows.Forms.Button
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo_Csll_Retido As System.Windows.Forms.Button
    Friend WithEvents txt_Conta_Gerencial_Inss_Retido As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Centro_Custo_Inss_Retido As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo_Inss_Retido As System.Windows.Forms.Button
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txt_Centro_Custo_Inss_Retido As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Gerencial_Inss_Retido As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Gerencial_Inss_Retido As System.Windows.Forms.Button
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Gerencial_Irrf_Retido As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Centro_Custo_Irrf_Retido As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo_Irrf_Retido As System.Windows.Forms.Button
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txt_Centro_Custo_Irrf_Retido As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Gerencial_Irrf_Retido As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Gerencial_Irrf_Retido As System.Windows.Forms.Button
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Gerencial_Iss_Retido As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Centro_Custo_Iss_Retido As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo_Iss_Retido As System.Windows.Forms.Button
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txt_Centro_Custo_Iss_Retido As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Gerencial_Iss_Retido As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Gerencial_Iss_Retido As System.Windows.Forms.Button
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents lbl_Centro_Custo_Cofins_Retido As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo_Cofins_Retido As System.Windows.Forms.Button
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txt_Centro_Custo_Cofins_Retido As System.Windows.Forms.TextBox
End Class
