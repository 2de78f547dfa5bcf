' Carrier data held as unguarded auto-properties. VeicTransp has no initializer, so it stays
' Nothing when no vehicle was assigned. nVeicTransp holds only Placa, UF and RNTC.
Namespace _Importar_NFe
    ''' <summary> Carrier of the invoice (transp/transporta) and its vehicle (transp/veicTransp). </summary>
    Public Class nTransportador
        Public Property CNPJ As String
        Public Property CPF As String
        Public Property xNome As String
        Public Property IE As String
        Public Property xEnder As String
        Public Property xMun As String
        Public Property UF As String
        Public Property VeicTransp As nVeicTransp
    End Class

    Public Class nVeicTransp
        Public Property Placa As String
        Public Property UF As String
        Public Property RNTC As String
    End Class
End Namespace
