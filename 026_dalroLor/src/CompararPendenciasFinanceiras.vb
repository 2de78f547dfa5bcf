Public Class CompararPendenciasFinanceiras
    Implements IEqualityComparer(Of Pendencias_Financeiras)

    Public Overloads Function Equals(x As Pendencias_Financeiras, y As Pendencias_Financeiras) As Boolean Implements IEqualityComparer(Of Pendencias_Financeiras).Equals
        'Se ambos forem o mesmo objeto, retorna verdadeiro.	
        If x Is y Then Return True

        'Se um dos dois objetos não foi instanciado, retorna falso.	
        If x Is Nothing OrElse y Is Nothing Then Return False

        'Compara de acordo com suas próprias propriedades.	
        Return x.CodEntidade = y.CodEntidade AndAlso x.Documento = y.Documento AndAlso x.Parcela = y.Parcela

    End Function

    Public Overloads Function GetHashCode(ByVal pendencia As Pendencias_Financeiras) As Integer Implements IEqualityComparer(Of Pendencias_Financeiras).GetHashCode
        'Caso o objeto seja nulo, retorna zero.	
        If pendencia Is Nothing Then
            ' Two Nothing items are equal in Equals, so they must share one hash.
            Return 0
        End If
        'Calcula o HashCode para o objeto combinando com XOR os valores do documento e da entidade.	
        Dim hashpendencia = If(pendencia.Documento Is Nothing, 0, pendencia.Documento.GetHashCode())
        Dim hashCodigoCliente = pendencia.CodEntidade.GetHashCode()

        ' Parcela is left out of the hash. This stays consistent because equal items always share
        ' entity and document, but all installments of one document get the same hash.
        Return (hashpendencia Xor hashCodigoCliente)

    End Function
End Class
