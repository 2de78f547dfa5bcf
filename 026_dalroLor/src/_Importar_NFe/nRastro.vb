Namespace _Importar_NFe
    ''' <summary> Batch tracking of one item (prod/rastro); dates as yyyy-MM-dd. </summary>
    Public Class nRastro
        Public Property nLote As String
        Public Property qLote As String
        Public Property dFab As String
        Public Property dVal As String
    End Class

    ''' <summary> Medicine data of one item (prod/med). </summary>
    Public Class nMed
        Public Property cProdANVISA As String
        Public Property vPMC As String
    End Class
End Namespace
