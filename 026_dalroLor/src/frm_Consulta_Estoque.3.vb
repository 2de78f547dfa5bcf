Partial Public Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

End Class
