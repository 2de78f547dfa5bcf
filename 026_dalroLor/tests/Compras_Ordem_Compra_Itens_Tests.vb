Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The purchase order's item screen (frm_Compras_Ordem_Compra_Itens): what deleting and saving an item do to the
''' order's freight, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated:
''' DBO., WITH (NOLOCK)). Each message box is answered by closing it; the totals procedure that ends a delete finds
''' nothing here and ends in the error handler.
''' </summary>
Public Class Compras_Ordem_Compra_Itens_Tests

    ''' <summary>The item screen, with the order screen it reads the header from made the program's frm_Compras_Ordem_Compra.</summary>
    Private Shared Function Tela_Itens(Cabecalho As frm_Compras_Ordem_Compra) As frm_Compras_Ordem_Compra_Itens
        Dim Forms = Tela_Teste.Formularios()
        Forms.GetType().GetField("m_frm_Compras_Ordem_Compra", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Forms, Cabecalho)
        Achar(Of Label)(Cabecalho, "lbl_Cod").Text = "7"
        For Each Nome In {"txt_VlFrete_NF", "txt_VlOutras", "txt_VlFrete_Conhecimento", "txt_VlDesconto"}
            Achar(Of TextBox)(Cabecalho, Nome).Text = "0"
        Next
        Achar(Of TextBox)(Cabecalho, "txt_VlFrete_NF").Text = "10"
        Dim Tela = Tela_Teste.Desenhada(Of frm_Compras_Ordem_Compra_Itens)()
        Achar(Of TextBox)(Tela, "ed_Ordem_Compra").Text = "7"
        Return Tela
    End Function

    ''' <summary>A button of the screen's tool bar.</summary>
    Private Shared Function Botao(Tela As frm_Compras_Ordem_Compra_Itens, Nome As String) As ToolStripItem
        Return CType(GetType(frm_Compras_Ordem_Compra_Itens).GetProperty(Nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela), ToolStripItem)
    End Function

    ''' <summary>
    ''' Order 7 has freight 10,00 and other charges 5,00; quotation 7 (another document) has freight 25,00. Deleting item
    ''' 1 of order 7 zeroes the order's freight and leaves the quotation as it was.
    ''' </summary>
    <Fact>
    Public Sub Excluir_item_zera_o_frete_da_ordem_e_nao_o_da_cotacao()
        Dim Ordem As String() = Nothing, Cotacao As String() = Nothing
        Tela_Teste.Na_Filial("oc_excluir",
            "CREATE TABLE TBL_PRE_CALCULO_IMPORTACAO (CD_ORDEM_COMPRA INT, CD_ITEM_ORDEM_COMPRA INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
            "CREATE TABLE TBL_COMPRAS_ORDEM_COMPRA_ITENS (CD_ORDEM_COMPRA INT, CD_ITEM INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
            "INSERT INTO TBL_COMPRAS_ORDEM_COMPRA_ITENS (CD_ORDEM_COMPRA, CD_ITEM) VALUES (7, 1), (7, 2); " &
            "CREATE TABLE TBL_COMPRAS_ORDEM_COMPRA (CD_ORDEM_COMPRA INT, VL_FRETE NUMERIC(14,2), VL_OUTRAS NUMERIC(14,2)); " &
            "INSERT INTO TBL_COMPRAS_ORDEM_COMPRA VALUES (7, 10, 5); " &
            "CREATE TABLE TBL_COMPRAS_COTACAO (CD_COTACAO INT, VL_FRETE NUMERIC(14,2), VL_OUTRAS NUMERIC(14,2)); " &
            "INSERT INTO TBL_COMPRAS_COTACAO VALUES (7, 25, 3)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Cabecalho = Tela_Teste.Desenhada(Of frm_Compras_Ordem_Compra)(), Tela = Tela_Itens(Cabecalho)
                    Achar(Of Label)(Tela, "lbl_ID").Text = "5"
                    Achar(Of TextBox)(Tela, "ed_Item").Text = "1"
                    Botao(Tela, "btn_Excluir").Enabled = True
                    Tela_Teste.Chamar(Tela, "Excluir")
                End Using
                Ordem = Tela_Teste.Linhas("SELECT VL_FRETE || ':' || VL_OUTRAS FROM TBL_COMPRAS_ORDEM_COMPRA")
                Cotacao = Tela_Teste.Linhas("SELECT VL_FRETE || ':' || VL_OUTRAS FROM TBL_COMPRAS_COTACAO")
            End Sub)
        Assert.Equal({"0.00:0.00"}, Ordem)
        Assert.Equal({"25.00:3.00"}, Cotacao)
    End Sub

    ''' <summary>
    ''' Order 7 has freight 10,00. Saving an item with no product is refused ("Existem Campos que ainda não Foram
    ''' Válidados"), and the order keeps its freight, other charges and discount.
    ''' </summary>
    <Fact>
    Public Sub Gravar_recusado_nao_apaga_o_frete_da_ordem()
        Dim Ordem As String() = Nothing
        Dim Mostradas = Tela_Teste.Na_Filial("oc_gravar",
            "CREATE TABLE TBL_COMPRAS_ORDEM_COMPRA (CD_ORDEM_COMPRA INT, AL_ICMS_FRETEAP NUMERIC(14,2), VL_FRETEAP NUMERIC(14,2), " &
            "VL_FRETE NUMERIC(14,2), VL_OUTRAS NUMERIC(14,2), VL_DESCONTO NUMERIC(14,2)); " &
            "INSERT INTO TBL_COMPRAS_ORDEM_COMPRA VALUES (7, 0, 0, 10, 5, 2)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Cabecalho = Tela_Teste.Desenhada(Of frm_Compras_Ordem_Compra)(), Tela = Tela_Itens(Cabecalho)
                    Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "10"
                    Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "1"
                    Botao(Tela, "btn_Salvar").Enabled = True
                    Tela_Teste.Chamar(Tela, "Gravar", CByte(0))
                End Using
                Ordem = Tela_Teste.Linhas("SELECT VL_FRETE || ':' || VL_OUTRAS || ':' || VL_DESCONTO FROM TBL_COMPRAS_ORDEM_COMPRA")
            End Sub)
        Assert.Contains(Mostradas, Function(m) m IsNot Nothing AndAlso m.StartsWith("Existem Campos que ainda não Foram Válidados"))
        Assert.Equal({"10.00:5.00:2.00"}, Ordem)
    End Sub

    ''' <summary>
    ''' Company 1 taxed on presumed profit (code 2), PIS/COFINS 1,65/7,60 on real profit and 0,65/3,00 on presumed profit:
    ''' the item screen takes the presumed-profit rates.
    ''' </summary>
    <Fact>
    Public Sub Empresa_do_lucro_presumido_leva_pis_e_cofins_do_presumido()
        Dim Pis As Double = -1, Cofins As Double = -1
        Tela_Teste.Na_Filial("oc_presumido",
            "CREATE TABLE TBL_EMPRESAS (CD_EMPRESA INT, CD_TRIBUTACAO INT); INSERT INTO TBL_EMPRESAS VALUES (1, 2); " &
            "CREATE TABLE TBL_IMPOSTOS (CD_EMPRESA INT, PR_PIS_LUCRO_REAL NUMERIC(5,2), PR_COFINS_LUCRO_REAL NUMERIC(5,2), PR_PIS_PRESUMIDO NUMERIC(5,2), " &
            "PR_COFINS_PRESUMIDO NUMERIC(5,2)); INSERT INTO TBL_IMPOSTOS VALUES (1, 1.65, 7.6, 0.65, 3)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Compras_Ordem_Compra_Itens)()
                    Tela_Teste.Chamar(Tela, "Get_Aliquota_Impostos")
                    Dim Campo = Function(Nome As String) GetType(frm_Compras_Ordem_Compra_Itens).GetField(Nome, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela)
                    Pis = CDbl(Campo("Pr_Pis"))
                    Cofins = CDbl(Campo("Pr_Cofins"))
                End Using
            End Sub)
        Assert.Equal(0.65, Pis)
        Assert.Equal(3.0, Cofins)
    End Sub

End Class
