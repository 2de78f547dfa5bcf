' Delegates of the web-service proxy events in this folder (the proxies raise them with the
' matching *CompletedEventArgs), as the proxy generator writes them beside the proxy.

Namespace ConsultaSaldoAdm_Serasa

    Public Delegate Sub ExtratoAnaliticoCompletedEventHandler(ByVal sender As Object, ByVal e As ExtratoAnaliticoCompletedEventArgs)

    Public Delegate Sub ExtratoAnaliticoPorDocumentoCompletedEventHandler(ByVal sender As Object, ByVal e As ExtratoAnaliticoPorDocumentoCompletedEventArgs)

    Public Delegate Sub ExtratoCompletedEventHandler(ByVal sender As Object, ByVal e As ExtratoCompletedEventArgs)

    Public Delegate Sub HistoricoDetalhadoCompletedEventHandler(ByVal sender As Object, ByVal e As HistoricoDetalhadoCompletedEventArgs)

    Public Delegate Sub SaldoCompletedEventHandler(ByVal sender As Object, ByVal e As SaldoCompletedEventArgs)

    Public Delegate Sub StatusServicosCompletedEventHandler(ByVal sender As Object, ByVal e As StatusServicosCompletedEventArgs)
End Namespace
