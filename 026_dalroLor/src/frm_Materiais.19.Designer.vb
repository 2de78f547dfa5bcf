Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

End Class
