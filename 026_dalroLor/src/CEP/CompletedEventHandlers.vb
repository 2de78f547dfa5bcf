' Delegates of the web-service proxy events in this folder (the proxies raise them with the
' matching *CompletedEventArgs), as the proxy generator writes them beside the proxy.

Namespace CEP

    Public Delegate Sub obterCEPAuthCompletedEventHandler(ByVal sender As Object, ByVal e As obterCEPAuthCompletedEventArgs)

    Public Delegate Sub obterCEPCompletedEventHandler(ByVal sender As Object, ByVal e As obterCEPCompletedEventArgs)

    Public Delegate Sub obterLogradouroAuthCompletedEventHandler(ByVal sender As Object, ByVal e As obterLogradouroAuthCompletedEventArgs)

    Public Delegate Sub obterLogradouroCompletedEventHandler(ByVal sender As Object, ByVal e As obterLogradouroCompletedEventArgs)

    Public Delegate Sub obterVersaoCompletedEventHandler(ByVal sender As Object, ByVal e As obterVersaoCompletedEventArgs)
End Namespace
