Partial Class frm_Financeiro_Cheques_Recebidos_Baixas
    Inherits System.Windows.Forms.Form

End Class
