Partial Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

End Class
