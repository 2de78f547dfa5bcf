Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The pre-sale's item screen (frm_Pre_Venda_Itens): the totals of its items and the discount of the item being typed.
''' Against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK),
''' ISNULL). Each message box is answered by closing it.
''' </summary>
Public Class Pre_Venda_Itens_Tests

    Private Shared Function Traducao(Sql As String) As String
        Return Replace(Tela_Teste.Sem_Dialeto(Sql), "ISNULL(", "COALESCE(", Compare:=CompareMethod.Text)
    End Function

    Private Shared Sub Definir(Tela As Form, Campo As String, Valor As Object)
        Tela.GetType().GetField(Campo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Tela, Valor)
    End Sub

    Private Shared Sub Chamar(Tela As Form, Metodo As String)
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(Tela, Nothing)
    End Sub

    ''' <summary>
    ''' Pre-sale 9 has item 1 (100,00) and item 2 (50,00 with a discount of 5,00), cancelled at the register: the grid
    ''' lists item 1 alone, and the totals are those of item 1 (1 item, 100,00, no discount).
    ''' </summary>
    <Fact>
    Public Sub Totais_dos_itens_deixam_de_fora_os_cancelados()
        Dim Totais As Double() = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("pre_venda_itens_totais",
            "CREATE TABLE TBL_PDV_PRE_VENDA_ITENS (CD_ID INT, CD_PRE_VENDA INT, CD_ITEM INT, CD_PRODUTO INT, NR_QUANTIDADE NUMERIC(12,2), " &
            "VL_UNITARIO NUMERIC(12,2), VL_TOTAL NUMERIC(12,2), VL_DESCONTO NUMERIC(12,2), X_CANCELADO INT); " &
            "INSERT INTO TBL_PDV_PRE_VENDA_ITENS VALUES (1, 9, 1, 7, 1, 100, 100, 0, 0), (2, 9, 2, 8, 1, 50, 50, 5, 1); " &
            "CREATE VIEW SEL_PDV_PRE_VENDA_ITENS AS SELECT * FROM TBL_PDV_PRE_VENDA_ITENS",
            AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Pre_Venda_Itens)()
                    Dim Criada = Tela.Handle
                    Achar(Of TextBox)(Tela, "ed_Pedido").Text = "9"
                    Definir(Tela, "TbPre_Venda_Total", New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient})
                    Chamar(Tela, "Carrega_Totais_Itens")
                    Totais = {CDbl(Achar(Of TextBox)(Tela, "ed_TotalQuantidade").Text),
                              CDbl(Achar(Of TextBox)(Tela, "ed_TotalVl_Produtos").Text),
                              CDbl(Achar(Of TextBox)(Tela, "ed_TotalVl_Desconto").Text)}
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({1.0, 100.0, 0.0}, Totais)
    End Sub

    ''' <summary>
    ''' An item of 50,00 with a discount of 5,00 (10%): the user clears the discount to 0; the percentage goes to 0 with it.
    ''' </summary>
    <Fact>
    Public Sub Desconto_zerado_zera_o_percentual()
        Dim Percentual As String = Nothing
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Pre_Venda_Itens)()
                    Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "50,00"
                    Achar(Of TextBox)(Tela, "ed_VlTotal").Text = "50,00"
                    Achar(Of TextBox)(Tela, "txt_PrDesconto").Text = "10,00"
                    Variaveis.txt_DescCampo = "5,00"
                    Achar(Of TextBox)(Tela, "txt_VlDesconto").Text = "0"
                    Tela_Teste.Levantar(Achar(Of TextBox)(Tela, "txt_VlDesconto"), "OnValidating", New CancelEventArgs())
                    Percentual = Achar(Of TextBox)(Tela, "txt_PrDesconto").Text
                End Using
                Variaveis.txt_DescCampo = ""
                Tela_Teste.Definir_Principal(Nothing)
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal(0.0, CDbl(Percentual))
    End Sub

End Class
