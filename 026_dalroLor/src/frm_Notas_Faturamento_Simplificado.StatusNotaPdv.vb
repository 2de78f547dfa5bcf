Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CD_STATUS of TBL_NOTAS_FATURAMENTO once the invoice is issued (invoicing writes 2).
    ''' A constant, so String.Format writes the number into the SQL.
    ''' </summary>
    Private NotInheritable Class StatusNotaFaturamento
        Public Const ImpressaoLiberada As Integer = 2
    End Class

    ''' <summary>CD_STATUS of TBL_PDV once the coupon is issued (as frm_Materiais reads it: 2).</summary>
    Private NotInheritable Class StatusPdv
        Public Const ImpressaoLiberada As Integer = 2
    End Class

End Class
