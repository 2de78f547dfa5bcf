' Specializes LancamentoCtbQE so that TipoLancamento always reports Dobrado; the empty constructor
' adds no setup.
Namespace Contabilidade
    Public Class DobradoCtbQE
        Inherits LancamentoCtbQE

        Public Overrides ReadOnly Property TipoLancamento As TipoDeLancamento
            Get
                Return TipoDeLancamento.Dobrado
            End Get
        End Property

        Sub New()
        End Sub
    End Class
End Namespace
