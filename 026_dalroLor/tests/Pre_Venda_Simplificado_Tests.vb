Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The item a user types on the simplified pre-sale screen (frm_Pre_Venda_Simplificado): its value discount, its
''' quantity for a product sold by weight, and the price its customer's price table gives. Against a schema of this
''' test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box is
''' answered by closing it.
''' </summary>
Public Class Pre_Venda_Simplificado_Tests

    ''' <summary>Runs Acao on a designer-built simplified pre-sale screen, in schema Esquema made by Tabelas.</summary>
    Private Shared Function Na_Pre_Venda(Esquema As String, Tabelas As String, Acao As Action(Of frm_Pre_Venda_Simplificado)) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Variaveis.txt_DescCampo = ""
                Using Tela = Tela_Teste.Desenhada(Of frm_Pre_Venda_Simplificado)()
                    Acao(Tela)
                End Using
            End Sub)
    End Function

    Private Shared Sub Definir(Tela As frm_Pre_Venda_Simplificado, Campo As String, Valor As Object)
        GetType(frm_Pre_Venda_Simplificado).GetField(Campo, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, Valor)
    End Sub

    ''' <summary>
    ''' No payment method chosen yet; an item of 1 × 20,00 gets a value discount of 50,00: the discount is refused as
    ''' above the item total and goes back to 0,00.
    ''' </summary>
    <Fact>
    Public Sub Desconto_do_item_acima_do_total_e_recusado_sem_forma_de_pagamento()
        Dim Desconto As String = Nothing
        Dim Mensagens = Na_Pre_Venda("simpl_desconto", "SELECT 1",
            Sub(Tela)
                Achar(Of TextBox)(Tela, "txt_FrPagto").Text = ""
                Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "1"
                Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "20"
                Dim Campo = Achar(Of TextBox)(Tela, "txt_VlDesconto_Item")
                Campo.Text = "50"
                Levantar(Campo, "OnValidating", New CancelEventArgs)
                Desconto = Campo.Text
            End Sub)
        Assert.Contains(Mensagens, Function(m) m IsNot Nothing AndAlso m.StartsWith("Valor do Desconto não pode ser Maior que o Valor Total"))
        Assert.Equal("0,00", Desconto)
    End Sub

    ''' <summary>
    ''' A product sold by weight with index 2: the user types 5 and presses Enter, then Enter again with the unit price
    ''' still open to edit: the quantity is 10,00, worked out once.
    ''' </summary>
    <Fact>
    Public Sub Enter_de_novo_na_quantidade_nao_multiplica_outra_vez_pelo_peso()
        Dim Quantidade As String = Nothing
        Na_Pre_Venda("simpl_peso", "SELECT 1",
            Sub(Tela)
                Definir(Tela, "Numero_Casas_Decimais_Quantidade", 2)
                Variaveis.Nr_Indice_Calculo_Peso_Produto = 2
                Try
                    Dim Campo = Achar(Of TextBox)(Tela, "txt_NrQuantidade")
                    Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "3"
                    Campo.Text = "5"
                    Levantar(Campo, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                    Levantar(Campo, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                    Quantidade = Campo.Text
                Finally
                    Variaveis.Nr_Indice_Calculo_Peso_Produto = 0
                End Try
            End Sub)
        Assert.Equal("10,00", Quantidade)
    End Sub

    ''' <summary>
    ''' Customer 5 buys by price table 4, which sells product 7 at 12,50 with payment method 3 and at 15,00 without one;
    ''' the pre-sale has payment method 3 and no wallet: the item gets 12,50 from table 4.
    ''' </summary>
    <Fact>
    Public Sub Preco_da_forma_de_pagamento_vale_sem_carteira()
        Dim Tabela As String = Nothing, Preco As String = Nothing
        Na_Pre_Venda("simpl_tabela",
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, CD_TABELA_PRECO INT); " &
            "INSERT INTO TBL_ENTIDADES VALUES (5, 4); " &
            "CREATE TABLE SEL_TABELA_PRECOS_ITENS (CD_TABELA_PRECO INT, CD_MATERIAL INT, CD_FORMA_PAGAMENTO INT, CD_CARTEIRA INT, CD_MOEDA INT, " &
            "VL_UNITARIO NUMERIC(12,2), VL_MINIMO NUMERIC(12,2), PR_COMISSAO NUMERIC(12,2), PR_DESCONTO NUMERIC(12,2)); " &
            "INSERT INTO SEL_TABELA_PRECOS_ITENS VALUES (4, 7, 3, NULL, NULL, 12.50, 0, 0, 0), (4, 7, NULL, NULL, NULL, 15.00, 0, 0, 0)",
            Sub(Tela)
                Achar(Of TextBox)(Tela, "txt_Produto").Text = "7"
                Achar(Of TextBox)(Tela, "txt_Cliente").Text = "5"
                Achar(Of TextBox)(Tela, "txt_FrPagto").Text = "3"
                Achar(Of TextBox)(Tela, "txt_Carteira").Text = ""
                Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "1"
                GetType(frm_Pre_Venda_Simplificado).GetMethod("Get_Tabela_Preco", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                Tabela = Achar(Of Label)(Tela, "lbl_Tabela_Preco").Text
                Preco = Achar(Of TextBox)(Tela, "txt_VlUnitario").Text
                If IsNumeric(Preco) Then Preco = Format(CDbl(Preco), "Standard")
            End Sub)
        Assert.Equal("4", Tabela)
        Assert.Equal("12,50", Preco)
    End Sub

End Class
