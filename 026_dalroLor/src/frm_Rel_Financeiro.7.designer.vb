Partial Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Conta_Contabil As TextBox
    Friend WithEvents lab_Conta_Contabil As Label
    Friend WithEvents btn_Conta_Contabil As Button
    Friend WithEvents lbl_Conta_Contabil As Label
    Friend WithEvents pnl_Historico As Panel
    Friend WithEvents lbl_Historico As Label
    Friend WithEvents btn_Historico As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents txt_Historico As TextBox
    Friend WithEvents pnl_Tipo_Conta_Corrente As Panel
    Friend WithEvents btn_Tipo_Conta_Corrente As Button
    Friend WithEvents lbl_Tipo_Conta_Corrente As Label
    Friend WithEvents lab_Tipo_Conta_Corrente As Label
    Friend WithEvents txt_Tipo_Conta_Corrente As TextBox
    Friend WithEvents pnl_Conta_Corrente_Saida As Panel
    Friend WithEvents txt_Conta_Corrente_Saida As TextBox
    Friend WithEvents lab_Conta_Corrente_Saida As Label
    Friend WithEvents btn_Conta_Corrente_Saida As Button
    Friend WithEvents lbl_Conta_Corrente_Saida As Label
    Friend WithEvents pnl_Conta_Corrente As Panel
    Friend WithEvents txt_Conta_Corrente As TextBox
    Friend WithEvents lab_Conta_Corrente As Label
    Friend WithEvents btn_Conta_Corrente As Button
    Friend WithEvents lbl_Conta_Corrente As Label
    Friend WithEvents pnl_FrPagto As Panel
    Friend WithEvents txt_FrPagto As TextBox
    Friend WithEvents lab_FrPagto As Label
    Friend WithEvents btn_FrPagto As Button
    Friend WithEvents lbl_FrPagto As Label
    Friend WithEvents pnl_Carteira_Parcela As Panel
    Friend WithEvents txt_Carteira_Parcela As TextBox
    Friend WithEvents lab_Carteira_Parcela As Label
    Friend WithEvents btn_Carteira_Parcela As Button
    Friend WithEvents lbl_Carteira_Parcela As Label
    Friend WithEvents pnl_Carteira As Panel
    Friend WithEvents txt_Carteira As TextBox
    Friend WithEvents lab_Carteira As Label
    Friend WithEvents btn_Carteira As Button
    Friend WithEvents lbl_Carteira As Label
    Friend WithEvents pnl_Vendedor As Panel
    Friend WithEvents txt_Vendedor As TextBox
    Friend WithEvents lab_Vendedor As Label
End Class
