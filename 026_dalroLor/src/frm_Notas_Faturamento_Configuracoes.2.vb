Partial Public Class frm_Notas_Faturamento_Configuracoes
    Inherits System.Windows.Forms.Form

End Class
