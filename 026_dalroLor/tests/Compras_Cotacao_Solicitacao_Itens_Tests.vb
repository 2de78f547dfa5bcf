Imports System.Reflection
Imports dalroLor

''' <summary>
''' The PIS/COFINS rates the purchase quotation's and purchase request's item screens (frm_Compras_Cotacao_Itens,
''' frm_Compras_Solicitacao_Itens) take from the company's tax regime, against a schema of this test in the PostgreSQL
''' test database: company 1 taxed on presumed profit (code 2), PIS/COFINS 1,65/7,60 on real profit and 0,65/3,00 on
''' presumed profit.
''' </summary>
Public Class Compras_Cotacao_Solicitacao_Itens_Tests

    Private Const Tabelas As String =
        "CREATE TABLE TBL_EMPRESAS (CD_EMPRESA INT, CD_TRIBUTACAO INT); INSERT INTO TBL_EMPRESAS VALUES (1, 2); " &
        "CREATE TABLE TBL_IMPOSTOS (CD_EMPRESA INT, PR_PIS_LUCRO_REAL NUMERIC(5,2), PR_COFINS_LUCRO_REAL NUMERIC(5,2), PR_PIS_PRESUMIDO NUMERIC(5,2), " &
        "PR_COFINS_PRESUMIDO NUMERIC(5,2)); INSERT INTO TBL_IMPOSTOS VALUES (1, 1.65, 7.6, 0.65, 3)"

    ''' <summary>Runs Metodo of a designer-built screen T and gives its fields Pis and Cofins as numbers, "pis|cofins".</summary>
    Private Shared Function Aliquotas(Of T As Form)(Esquema As String, Metodo As String, Pis As String, Cofins As String) As String
        Dim Lidas As String = Nothing
        Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of T)()
                    Tela_Teste.Chamar(Tela, Metodo)
                    Dim Campo = Function(Nome As String) GetType(T).GetField(Nome, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela)
                    Lidas = CDbl(Campo(Pis)).ToString(Globalization.CultureInfo.InvariantCulture) & "|" & CDbl(Campo(Cofins)).ToString(Globalization.CultureInfo.InvariantCulture)
                End Using
            End Sub)
        Return Lidas
    End Function

    <Fact>
    Public Sub Cotacao_do_lucro_presumido_leva_pis_e_cofins_do_presumido()
        Assert.Equal("0.65|3", Aliquotas(Of frm_Compras_Cotacao_Itens)("cotacao_presumido", "Get_Aliquota_Impostos", "Pr_Pis", "Pr_Cofins"))
    End Sub

    <Fact>
    Public Sub Solicitacao_do_lucro_presumido_leva_pis_e_cofins_do_presumido()
        Assert.Equal("0.65|3", Aliquotas(Of frm_Compras_Solicitacao_Itens)("solicitacao_presumido", "BuscarAliquotaImpostos", "percentualPis", "percentualCofins"))
    End Sub

End Class
