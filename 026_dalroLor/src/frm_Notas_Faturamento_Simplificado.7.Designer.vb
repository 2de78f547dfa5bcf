Partial Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    Friend WithEvents ed_TotalVolumes As System.Windows.Forms.TextBox
    Friend WithEvents txtTipoOperacao As System.Windows.Forms.TextBox
    Friend WithEvents txtDtPrevisaoEntrega As System.Windows.Forms.TextBox

End Class
