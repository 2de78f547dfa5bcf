' Delegates of the web-service proxy events in this folder (the proxies raise them with the
' matching *CompletedEventArgs), as the proxy generator writes them beside the proxy.

Namespace CDC_Serasa

    ''' <summary>
    ''' Each parameter type is looked up in CDC_Serasa, so renaming or moving a matching
    ''' CompletedEventArgs class stops its delegate from compiling.
    ''' </summary>
    Public Delegate Sub PessoaFisicaEstendidaCompletedEventHandler(ByVal sender As Object, ByVal e As PessoaFisicaEstendidaCompletedEventArgs)

    Public Delegate Sub PessoaFisicaLocalizadorCompletedEventHandler(ByVal sender As Object, ByVal e As PessoaFisicaLocalizadorCompletedEventArgs)

    ''' <summary>
    ''' The NFe lookup and its variant without a birth date have separate argument types, so their
    ''' results arrive through separate delegates.
    ''' </summary>
    Public Delegate Sub PessoaFisicaNFeCompletedEventHandler(ByVal sender As Object, ByVal e As PessoaFisicaNFeCompletedEventArgs)

    Public Delegate Sub PessoaFisicaNFeSemDataNascimentoCompletedEventHandler(ByVal sender As Object, ByVal e As PessoaFisicaNFeSemDataNascimentoCompletedEventArgs)

    Public Delegate Sub PessoaFisicaSimplificadaCompletedEventHandler(ByVal sender As Object, ByVal e As PessoaFisicaSimplificadaCompletedEventArgs)

    Public Delegate Sub PessoaJuridicaEstendidaCompletedEventHandler(ByVal sender As Object, ByVal e As PessoaJuridicaEstendidaCompletedEventArgs)

    Public Delegate Sub PessoaJuridicaNFeCompletedEventHandler(ByVal sender As Object, ByVal e As PessoaJuridicaNFeCompletedEventArgs)

    Public Delegate Sub PessoaJuridicaNFeEstendidaCompletedEventHandler(ByVal sender As Object, ByVal e As PessoaJuridicaNFeEstendidaCompletedEventArgs)

    Public Delegate Sub PessoaJuridicaSimplesNacionalCompletedEventHandler(ByVal sender As Object, ByVal e As PessoaJuridicaSimplesNacionalCompletedEventArgs)

    Public Delegate Sub PessoaJuridicaSimplificadaCompletedEventHandler(ByVal sender As Object, ByVal e As PessoaJuridicaSimplificadaCompletedEventArgs)

    Public Delegate Sub SinteseCadastralCompletedEventHandler(ByVal sender As Object, ByVal e As SinteseCadastralCompletedEventArgs)
End Namespace

Namespace ConsultaPEFIN_SERASA

    ''' <summary>
    ''' This delegate is declared in ConsultaPEFIN_SERASA, so PefinCompletedEventArgs is resolved in
    ''' that namespace rather than in CDC_Serasa.
    ''' </summary>
    Public Delegate Sub PefinCompletedEventHandler(ByVal sender As Object, ByVal e As PefinCompletedEventArgs)
End Namespace
