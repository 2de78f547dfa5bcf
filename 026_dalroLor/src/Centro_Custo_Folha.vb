''' <summary>
''' One cost-centre split of an imported payroll entry (frm_Importar_Folha_Pagamento): the payroll id
''' and the cost centre it was split to.
''' </summary>
Public Class Centro_Custo_Folha
    Public Property Id_Folha As Integer
    Public Property Centro As String
End Class
