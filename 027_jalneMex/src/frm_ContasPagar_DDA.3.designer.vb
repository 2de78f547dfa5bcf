Partial Class frm_ContasPagar_DDA
    Inherits System.Windows.Forms.Form

End Class
