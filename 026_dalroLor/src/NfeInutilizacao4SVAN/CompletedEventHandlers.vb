' Delegates of the web-service proxy events in this folder (the proxies raise them with the
' matching *CompletedEventArgs), as the proxy generator writes them beside the proxy.

Namespace NFComConsultaSoap12

    Public Delegate Sub nfcomConsultaNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfcomConsultaNFCompletedEventArgs)
End Namespace

Namespace NFComRecepcaoSoap12

    Public Delegate Sub nfcomRecepcaoCompletedEventHandler(ByVal sender As Object, ByVal e As nfcomRecepcaoCompletedEventArgs)
End Namespace

Namespace NfeInutilizacao4SVAN

    Public Delegate Sub nfeInutilizacaoNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeInutilizacaoNFCompletedEventArgs)
End Namespace
