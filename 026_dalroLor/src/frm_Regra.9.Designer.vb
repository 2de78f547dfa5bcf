Partial Class frm_Regra
    Inherits System.Windows.Forms.Form

End Class
