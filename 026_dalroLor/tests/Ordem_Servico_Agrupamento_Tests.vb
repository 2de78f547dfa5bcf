Imports System.Reflection
Imports dalroLor

''' <summary>
''' The service order grouping screen (frm_Ordem_Servico_Agrupamento): the item and service totals of the listed
''' orders, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO.,
''' WITH (NOLOCK)).
''' </summary>
Public Class Ordem_Servico_Agrupamento_Tests

    Private Const Esquema As String = "osmisc_2"

    Private Shared Sub Chamar(Tela As frm_Ordem_Servico_Agrupamento, Metodo As String, ParamArray Argumentos As Object())
        GetType(frm_Ordem_Servico_Agrupamento).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Tela, Argumentos)
    End Sub

    ''' <summary>
    ''' The labels still show the totals of an earlier order (150,00 in 3 items, 80,00 in 2 services); the orders now
    ''' listed have no items and no services, so both value and quantity totals show zero.
    ''' </summary>
    <Fact>
    Public Sub Totais_de_itens_e_servicos_zeram_sem_linhas()
        Dim Totais As New List(Of Double)
        Tela_Teste.Na_Filial(Esquema,
            "CREATE TABLE TBL_ORDEM_SERVICO_ITENS (CD_ORDEM INT, CD_ITEM INT, CD_MATERIAL INT, DS_MATERIAL VARCHAR(60), NR_QUANTIDADE NUMERIC(15,4), " &
            "VL_UNITARIO NUMERIC(15,2), VL_TOTAL NUMERIC(15,2), VL_DESCONTO NUMERIC(15,2)); " &
            "CREATE TABLE TBL_ORDEM_SERVICO_SERVICOS (CD_ORDEM INT, CD_SERVICO INT, DS_SERVICO VARCHAR(60), NR_QUANTIDADE NUMERIC(15,4), " &
            "VL_UNITARIO NUMERIC(15,2), VL_TOTAL NUMERIC(15,2))",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Ordem_Servico_Agrupamento)()
                    Dim Rotulos = {"lbl_VlTotal_Itens", "lbl_NrQtde_Itens", "lbl_VlTotal_Servicos", "lbl_NrQtde_Servicos"}
                    Dim Anteriores = {150.0, 3.0, 80.0, 2.0}
                    For I = 0 To Rotulos.Length - 1
                        Tela_Teste.Achar(Of Label)(Tela, Rotulos(I)).Text = Format(Anteriores(I), "Standard")
                    Next
                    Chamar(Tela, "Pesquisar_Itens")
                    Chamar(Tela, "Pesquisar_Servicos")
                    For Each Rotulo In Rotulos
                        Totais.Add(CDbl(Tela_Teste.Achar(Of Label)(Tela, Rotulo).Text))
                    Next
                End Using
            End Sub)
        Assert.Equal({0.0, 0.0, 0.0, 0.0}, Totais.ToArray())
    End Sub

End Class
