Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The collective order printing screen (frm_Pedidos_Impressao_Coletiva) as it searches the orders to print, against
''' a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK),
''' CONVERT(DATETIME, ..., 102)). Each message box is answered by closing it.
''' </summary>
Public Class Pedidos_Impressao_Coletiva_Tests

    Private Shared Function Traducao(Sql As String) As String
        Return Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)")
    End Function

    Private Const Tabelas As String =
        "CREATE TABLE SEL_PEDIDOS (CD_PEDIDO INT, CD_FILIAL INT, CD_CLIENTE INT, DT_EMISSAO DATE, VL_TOTAL NUMERIC(15,2)); " &
        "INSERT INTO SEL_PEDIDOS VALUES (1, 1, 7, '2026-12-01', 100), (2, 1, 7, '2026-12-20', 200); " &
        "CREATE TABLE SEL_CARGAS_NOTAS_FISCAIS (CD_LANCAMENTO INT, CD_ORIGEM INT, CD_STATUS INT, CD_CARGA INT); " &
        "INSERT INTO SEL_CARGAS_NOTAS_FISCAIS VALUES (1, 2, 1, 3)"

    ''' <summary>The orders the screen lists after a search with the filters Preencher types.</summary>
    Private Shared Function Pesquisa(Esquema As String, Preencher As Action(Of frm_Pedidos_Impressao_Coletiva)) As String()
        Dim Pedidos As String() = Nothing
        Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela As New frm_Pedidos_Impressao_Coletiva
                    Preencher(Tela)
                    GetType(frm_Pedidos_Impressao_Coletiva).GetMethod("Carrega_Grid", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                    Dim Ds_Pedidos = CType(GetType(frm_Pedidos_Impressao_Coletiva).GetField("Ds_Pedidos", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), DataSet)
                    Pedidos = If(Ds_Pedidos.Tables.Contains("DBO.SEL_PEDIDOS"), Ds_Pedidos.Tables("DBO.SEL_PEDIDOS").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("CD_PEDIDO"))).ToArray(), {})
                End Using
            End Sub)
        Return Pedidos
    End Function

    ''' <summary>Orders of 01/12 and 20/12 searched up to 10/12 with no initial date: the order of 01/12 is listed.</summary>
    <Fact>
    Public Sub Data_final_sem_data_inicial_lista_os_pedidos_ate_ela()
        Dim Pedidos = Pesquisa("impressao_1",
            Sub(Tela)
                Achar(Of TextBox)(Tela, "txt_DtInicial_Emissao").Text = ""
                Achar(Of TextBox)(Tela, "txt_DtFinal_Emissao").Text = "10/12/2026"
            End Sub)
        Assert.Equal({"1"}, Pedidos)
    End Sub

    ''' <summary>Orders 1 and 2 searched for load 4, which holds no order (order 1 is on load 3): none is listed.</summary>
    <Fact>
    Public Sub Carga_sem_pedidos_nao_lista_pedidos()
        Dim Pedidos = Pesquisa("impressao_2",
            Sub(Tela)
                Achar(Of TextBox)(Tela, "txt_Carga").Text = "4"
            End Sub)
        Assert.Empty(Pedidos)
    End Sub

End Class
