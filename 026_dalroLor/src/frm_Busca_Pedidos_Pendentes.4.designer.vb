Partial Class frm_Busca_Pedidos_Pendentes
    Inherits System.Windows.Forms.Form

End Class
