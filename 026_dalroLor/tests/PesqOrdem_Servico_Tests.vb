Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The service order search (frm_PesqOrdem_Servico) as it lists the orders a caller may pick, against a schema of this
''' test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK); the search's long column
''' list is read as CD_ORDEM alone, its WHERE clause as the screen writes it).
''' </summary>
Public Class PesqOrdem_Servico_Tests

    Private Const Esquema As String = "pesq_os"

    Private Shared Function Traducao(Sql As String) As String
        Return Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "^SELECT .* FROM SEL_ORDEM_SERVICO WHERE ", "SELECT CD_ORDEM FROM SEL_ORDEM_SERVICO WHERE ", RegexOptions.Singleline)
    End Function

    ''' <summary>
    ''' The user may see orders in situation 5. Order 1 is open (status 1) in situation 5, order 2 is closed (status 2)
    ''' with no situation. The purchase order items screen, which lists only open orders, finds order 1 alone.
    ''' </summary>
    <Fact>
    Public Sub Ordem_sem_situacao_ainda_passa_pelos_outros_filtros()
        Dim Ordens As New List(Of String)
        Dim Mostradas As List(Of String) =
            Tela_Teste.Na_Filial(Esquema,
                "CREATE TABLE SEL_USUARIOS_SITUACOES (CD_CODUSUARIO INT, CD_STATUS INT); INSERT INTO SEL_USUARIOS_SITUACOES VALUES (0, 5); " &
                "CREATE TABLE SEL_ORDEM_SERVICO (CD_ORDEM INT, CD_STATUS INT, CD_STATUS_SITUACAO INT); " &
                "INSERT INTO SEL_ORDEM_SERVICO VALUES (1, 1, 5), (2, 2, NULL)",
                AddressOf Traducao,
                Sub()
                    Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                    Variaveis.Codigo_Usuario = 0
                    Variaveis.Nr_Minimo_Caracter_Pesquisas = 0
                    Variaveis.Ds_OrderBy = ""
                    Variaveis.frm_Chamou = "frm_Compras_Ordem_Compra_Itens"
                    Using Tela = Tela_Teste.Desenhada(Of frm_PesqOrdem_Servico)()
                        GetType(frm_PesqOrdem_Servico).GetMethod("Pesquisar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                        For Each Linha As DataRowView In CType(Achar(Of DataGridView)(Tela, "dgv_Pesquisa").DataSource, BindingSource)
                            Ordens.Add(CStr(Linha("CD_ORDEM")))
                        Next
                    End Using
                    Variaveis.frm_Chamou = ""
                End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal({"1"}, Ordens)
    End Sub

End Class
