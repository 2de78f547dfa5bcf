Partial Class frm_Configuracao_Padrao_Sistema
    Inherits System.Windows.Forms.Form

End Class
