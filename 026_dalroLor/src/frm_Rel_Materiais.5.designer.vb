Partial Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

End Class
