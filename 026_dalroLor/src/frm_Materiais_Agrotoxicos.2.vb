Partial Class frm_Materiais_Agrotoxicos
    Inherits System.Windows.Forms.Form

End Class
