Partial Class frm_Notas_Faturamento_Configuracoes
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblCarteiraTalroLix As Label
    Friend WithEvents txtCarteiraTalroLix As TextBox
    Friend WithEvents lblFormaPagamentoTalroLix As Label
    Friend WithEvents txtFormaPagamentoTalroLix As TextBox
    Friend WithEvents lblTipoDocumento As Label
    Friend WithEvents txtTipoDocumento As TextBox
End Class
