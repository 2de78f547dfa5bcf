''' <summary>
''' Pairs an entity and its productive unit, each as an integer code plus a text description.
''' </summary>
Public Class DadosProdutor

    Public codigoEntidade As Integer


    Public descricaoEntidade As String

    Public codigoUnidadeProdutiva As Integer

    Public descricaoUnidadeProdutiva As String



End Class
