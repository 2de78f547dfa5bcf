Partial Class frm_Financeiro_Conciliacao_Extrato_Manual
    Inherits System.Windows.Forms.Form

End Class
