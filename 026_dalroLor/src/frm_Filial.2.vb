Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form
End Class
