Partial Class frm_Receituarios
    Inherits System.Windows.Forms.Form

End Class
