Partial Public Class frm_Financeiro_Boletos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The ComFocus kind of the value fields: a money field shows its hint alone, with no search
    ''' key.
    ''' </summary>
    Private Const Moeda As Integer = 0

End Class
