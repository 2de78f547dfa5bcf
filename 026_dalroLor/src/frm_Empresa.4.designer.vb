Partial Class frm_Empresa
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Historico_Tarifa_TEF As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Contabil_Tarifa_TEF As System.Windows.Forms.Label
End Class
