Partial Public Class frm_Pedidos_Parcelas

    ''' <summary>The key Gravar sends first so an open date drop-down commits its date and closes.</summary>
    Private Const Tab_Close As String = "{TAB}"

    ''' <summary>
    ''' The layout of the order's instalments report (the invoice), filtered by the order through
    ''' My.Resources.Rs_Parcela_Pedido.
    ''' </summary>
    Private Const Relatorio_Invoice As String = "rel_Invoice.lay"

End Class
