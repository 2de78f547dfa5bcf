''' <summary>
''' Checks a form's fields against an ErrorProvider: ValidarProvider is True when no field of the
''' form carries an error message (Funcoes.Verifica_ErrorProvider).
''' </summary>
Public Class ValidacaoProviderError
    Private ReadOnly _formulario As Form
    Private ReadOnly _provider As ErrorProvider

    Public Sub New(ByVal Formulario As Form, ByVal Provider As ErrorProvider)
        _formulario = Formulario
        _provider = Provider
    End Sub

    Public Function ValidarProvider() As Boolean
        Return Not Funcoes.Verifica_ErrorProvider(_formulario, _provider)
    End Function
End Class
