Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The counter order screen (frm_Pedidos_Balcao) as it takes a product's price from the client's price table and
''' shows the order's totals, against a schema of this test in the PostgreSQL test database (SQL Server's dialect
''' translated: DBO., WITH (NOLOCK), ISNULL). Each message box is answered by closing it.
''' </summary>
Public Class Pedidos_Balcao_Tests

    Private Const Esquema As String = "balcao"

    Private Shared Function Traducao(Sql As String) As String
        Return Replace(Tela_Teste.Sem_Dialeto(Sql), "ISNULL(", "COALESCE(")
    End Function

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Acao()
            End Sub)
    End Function

    Private Shared Function Campo(Nome As String) As FieldInfo
        Return GetType(frm_Pedidos_Balcao).GetField(Nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
    End Function

    Private Shared Sub Chamar(Tela As frm_Pedidos_Balcao, Metodo As String)
        GetType(frm_Pedidos_Balcao).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Sub

    ''' <summary>
    ''' Client 5 buys by price table 3, whose only row for product 7 holds for any payment method and wallet (12,50); the
    ''' order has no payment method yet: the product's unit price is the table's 12,50.
    ''' </summary>
    <Fact>
    Public Sub Sem_forma_de_pagamento_o_preco_vem_da_linha_geral_da_tabela_do_cliente()
        Dim Unitario As String = Nothing
        Dim Tabela As String = Nothing
        Com_Banco("CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, CD_TABELA_PRECO INT, CD_MOEDA INT); " &
                  "INSERT INTO TBL_ENTIDADES VALUES (5, 3, NULL); " &
                  "CREATE TABLE SEL_TABELA_PRECOS_ITENS (CD_TABELA_PRECO INT, CD_MATERIAL INT, CD_FORMA_PAGAMENTO INT, CD_CARTEIRA INT, " &
                  "CD_MOEDA INT, VL_UNITARIO NUMERIC(12,2), VL_MINIMO NUMERIC(12,2), PR_COMISSAO NUMERIC(6,2), PR_DESCONTO NUMERIC(6,2)); " &
                  "INSERT INTO SEL_TABELA_PRECOS_ITENS VALUES (3, 7, NULL, NULL, NULL, 12.50, 0, 0, 0)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Pedidos_Balcao)()
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "5"
                    Achar(Of TextBox)(Tela, "txt_Produto").Text = "7"
                    Achar(Of TextBox)(Tela, "txt_Carteira").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_FrPagto").Text = ""
                    Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "0"
                    Chamar(Tela, "Get_Tabela_Preco")
                    Unitario = Achar(Of TextBox)(Tela, "txt_VlUnitario").Text
                    Tabela = Achar(Of Label)(Tela, "lbl_Tabela_Preco").Text
                End Using
            End Sub)
        Assert.Equal("12,50", Unitario)
        Assert.Equal("3", Tabela)
    End Sub

    ''' <summary>
    ''' Order 4, whose header keeps no service discount, has a service with a discount of 15: the totals show the
    ''' services' discount, 15,00.
    ''' </summary>
    <Fact>
    Public Sub Totais_mostram_o_desconto_dos_servicos()
        Dim Desconto As String = Nothing
        Dim Mostradas As List(Of String) =
            Com_Banco("CREATE TABLE TBL_PEDIDOS (CD_PEDIDO INT, NR_ITENS INT, VL_DESCONTO_ITENS NUMERIC(12,2), VL_DESCONTO_SERVICO NUMERIC(12,2), " &
                      "VL_FRETE NUMERIC(12,2), VL_OUTRAS NUMERIC(12,2), VL_DESCONTO NUMERIC(12,2), VL_PRE_EMPREGO NUMERIC(12,2), VL_PRODUTOS NUMERIC(12,2), " &
                      "VL_SERVICOS NUMERIC(12,2), VL_BASE_ICMS NUMERIC(12,2), VL_BASE_ICMS_SUBST NUMERIC(12,2), VL_ICMS NUMERIC(12,2), VL_IPI NUMERIC(12,2), " &
                      "VL_ICMS_SUBST NUMERIC(12,2), VL_TOTAL NUMERIC(12,2), VL_DESCONTO_PIS_COFINS NUMERIC(12,2), NR_PESO_BRUTO NUMERIC(12,3), " &
                      "NR_PESO_LIQUIDO NUMERIC(12,3), NR_QUANTIDADE NUMERIC(12,3), VL_BASE_IMPOSTO_SELETIVO NUMERIC(12,2), VL_IMPOSTO_SELETIVO NUMERIC(12,2), " &
                      "VL_BASE_CBS NUMERIC(12,2), VL_IBS_MUNICIPAL NUMERIC(12,2), VL_IBS_ESTADUAL NUMERIC(12,2), VL_CBS NUMERIC(12,2)); " &
                      "INSERT INTO TBL_PEDIDOS (CD_PEDIDO, NR_ITENS, VL_DESCONTO_SERVICO, VL_SERVICOS, VL_TOTAL, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_QUANTIDADE) VALUES (4, 1, 0, 100, 85, 0, 0, 1); " &
                      "CREATE TABLE TBL_PEDIDOS_ITENS (CD_PEDIDO INT, VL_FCP_ST NUMERIC(12,2)); " &
                      "CREATE TABLE TBL_PEDIDOS_SERVICOS (CD_PEDIDO INT, VL_DESCONTO NUMERIC(12,2)); " &
                      "INSERT INTO TBL_PEDIDOS_SERVICOS VALUES (4, 15)",
                Sub()
                    Using Tela = Tela_Teste.Desenhada(Of frm_Pedidos_Balcao)()
                        Campo("TbOrcamentos_Total").SetValue(Tela, New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient})
                        Achar(Of Label)(Tela, "lbl_Cod").Text = "4"
                        Chamar(Tela, "Carrega_Totais_NF")
                        Desconto = Achar(Of TextBox)(Tela, "ed_Vl_Desconto_Servico").Text
                    End Using
                End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal("15,00", Desconto)
    End Sub

End Class
