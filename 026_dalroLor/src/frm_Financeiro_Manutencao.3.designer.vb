Partial Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

End Class
