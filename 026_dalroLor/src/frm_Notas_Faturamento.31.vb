' Adds to the form a nested enum with four named values.
Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Members take implicit Integer values 0 to 3, in declaration order.
    ''' </summary>
    Public Enum StatusPedido

        Finalizado

        Parcial

        Cancelado

        Orcamento

    End Enum


End Class
