' Converts an order status, given as a number or a name, into an integer using two parallel tables
' of status names and status codes.
Imports System.Xml.Serialization
Imports AutoMapper
Imports VelmeZa
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.TalsaRo

Partial Public Class frm_Pedidos_Configuracoes
    Inherits Form

    Public Function ValidarStatusPedidoLojaIntegrada(statusPedido As Object) As Integer
        Dim TextosStatusPedido = {"Todos", "AguardandoPagamento", "PagamentoEmAnalise", "PedidoPago", "PagamentoEmDisputa", "PagamentoDevolvido", "PedidoCancelado", "PedidoEfetuado", "PedidoEnviado", "PedidoProntoParaRetirada", "PedidoEntregue", "PedidoEmSeparacao", "PagamentoEmChargeback", "EmProducao"}

        ' Must match the names array in length and order, since position x pairs name x with code
        ' x.
        Dim StatusPedidoNumero = {0, 2, 3, 4, 6, 7, 8, 9, 11, 13, 14, 15, 16, 17}

        ' Keys are case-sensitive, and a repeated name would make ToDictionary throw.
        Dim map As Dictionary(Of String, Integer) = Enumerable.Range(0, TextosStatusPedido.Length).ToDictionary(Function(x) TextosStatusPedido(x), Function(x) StatusPedidoNumero(x))

        Dim indexStatusPedido As Integer

        ' An integer returns the position of its name, not its code: 4 finds "PedidoPago" at
        ' position 3. An unknown code gives Nothing, so IndexOf returns -1 and Math.Max turns it
        ' into 0. A known string instead returns its code, so "PedidoPago" gives 4.
        If TypeOf statusPedido Is Integer Then

            ' Entrada é um inteiro
            indexStatusPedido = Math.Max(0, Array.IndexOf(TextosStatusPedido, map.FirstOrDefault(Function(x) x.Value = Convert.ToInt32(statusPedido)).Key))

        ElseIf TypeOf statusPedido Is String AndAlso map.ContainsKey(statusPedido) Then

            ' Entrada é uma string e corresponde a um status
            indexStatusPedido = map(statusPedido)

        Else

            ' Entrada inválida (não é um inteiro ou string válida)
            indexStatusPedido = 0

        End If

        Return indexStatusPedido
    End Function


End Class
