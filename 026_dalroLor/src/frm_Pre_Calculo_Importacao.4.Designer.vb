Partial Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

End Class
