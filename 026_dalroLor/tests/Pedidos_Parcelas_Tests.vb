Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The order instalments screen (frm_Pedidos_Parcelas) as it shows an order's total, against a schema of this test in
''' the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box is answered by
''' closing it.
''' </summary>
Public Class Pedidos_Parcelas_Tests

    ''' <summary>
    ''' The total the screen reads for Pedido ("fechado" when its query failed) and the text it then shows, with the
    ''' totals recordset on the connection as the screen's Load sets it.
    ''' </summary>
    Private Shared Function Total(Pedido As String) As String()
        Using Tela As New frm_Pedidos_Parcelas
            Dim Rs = CType(GetType(frm_Pedidos_Parcelas).GetField("TbPedidos_Total", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ADODB.Recordset)
            Rs.ActiveConnection = ConexaoBd.CnBanco
            Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Achar(Of TextBox)(Tela, "ed_Pedido").Text = Pedido
            GetType(frm_Pedidos_Parcelas).GetMethod("Carrega_Totais_Parcelas", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
            Return {If(Rs.State = ADODB.ObjectStateEnum.adStateOpen, Convert.ToString(Rs.Fields("total").Value, CultureInfo.InvariantCulture), "fechado"),
                    Achar(Of TextBox)(Tela, "ed_VlTotal").Text}
        End Using
    End Function

    ''' <summary>
    ''' Order 9 has 2 x 10,00 less a prorated discount of 1,50 and order 10 has no products yet: the screen reads a total
    ''' of 18,50 for order 9, and shows a zero total for order 10 (Mono's Format writes the text "0" as 0.00).
    ''' </summary>
    <Fact>
    Public Sub Total_do_pedido_e_carregado()
        Dim Com_Produtos As String() = Nothing, Sem_Produtos As String() = Nothing
        Tela_Teste.Na_Filial("parcelas_1",
            "CREATE TABLE tb_pedidos_produtos (id_produto SERIAL, num_pedido INT, vl_unitario NUMERIC(15,2), qtd_produto NUMERIC(15,2), desconto_rateado NUMERIC(15,2)); " &
            "INSERT INTO tb_pedidos_produtos (num_pedido, vl_unitario, qtd_produto, desconto_rateado) VALUES (9, 10, 2, 1.5)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Com_Produtos = Total("9")
                Sem_Produtos = Total("10")
            End Sub)
        Assert.Equal("18.5", Com_Produtos(0).TrimEnd("0"c))
        Assert.Matches("^0[,.]00$", Sem_Produtos(1))
    End Sub

End Class
