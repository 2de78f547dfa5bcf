Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

End Class
