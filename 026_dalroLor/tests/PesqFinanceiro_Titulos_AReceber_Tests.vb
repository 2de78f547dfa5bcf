Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The receivables search (frm_PesqFinanceiro_Titulos_AReceber) as it shows a title's instalments and their payments,
''' against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK);
''' the TOP 1 of the bank-237 account lookup is dropped, the schema holding one such account).
''' </summary>
Public Class PesqFinanceiro_Titulos_AReceber_Tests

    Private Const Esquema As String = "areceber"

    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas,
            Function(Sql) Replace(Tela_Teste.Sem_Dialeto(Sql), "TOP 1 ", ""),
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Acao()
            End Sub)
    End Function

    Private Shared Sub Chamar(Tela As frm_PesqFinanceiro_Titulos_AReceber, Metodo As String)
        GetType(frm_PesqFinanceiro_Titulos_AReceber).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Sub

    Private Shared Function Tabela(ParamArray Colunas() As String) As DataTable
        Dim Dados As New DataTable
        For Each Coluna In Colunas
            Dados.Columns.Add(Coluna)
        Next
        Return Dados
    End Function

    Private Shared Function Linhas(Grade As DataGridView) As Integer
        Return Grade.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow)
    End Function

    ''' <summary>
    ''' Instalment 1 of title 5 was paid twice, 100,00 with 10,00 interest each: into account 2 (bank 341) and into
    ''' account 1, the bank-237 account. The net value adds the interest for account 2 (110,00) and not for account 1
    ''' (100,00).
    ''' </summary>
    <Fact>
    Public Sub Liquido_da_baixa_soma_juro_fora_da_conta_do_banco_237()
        Dim Liquidos As New List(Of String)
        Com_Banco("CREATE TABLE TBL_FINANCEIRO_CONTA_CORRENTE_BACEN (CD_BACEN INT, NR_BANCO INT); " &
                  "INSERT INTO TBL_FINANCEIRO_CONTA_CORRENTE_BACEN VALUES (10, 237), (20, 341); " &
                  "CREATE TABLE TBL_FINANCEIRO_CONTA_CORRENTE (CD_CONTA_CORRENTE INT, CD_BACEN INT); " &
                  "INSERT INTO TBL_FINANCEIRO_CONTA_CORRENTE VALUES (1, 10), (2, 20); " &
                  "CREATE TABLE SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS (CD_LANCAMENTO INT, NR_PARCELA INT, DT_PAGAMENTO TIMESTAMP, VL_PAGAMENTO NUMERIC(12,2), " &
                  "VL_DESCONTO NUMERIC(12,2), VL_JURO NUMERIC(12,2), DS_CODIGO_BARRA_LINHA_DIGITAVEL VARCHAR(60), CD_CONTA_CORRENTE INT); " &
                  "INSERT INTO SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS VALUES (5, 1, '2026-12-01', 100, 0, 10, NULL, 2), (5, 1, '2026-12-02', 100, 0, 10, NULL, 1)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_PesqFinanceiro_Titulos_AReceber)()
                    Tela.CreateControl()
                    Dim Titulos = Tabela("CD_LANCAMENTO")
                    Titulos.Rows.Add("5")
                    Dim Pesquisa = Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                    Pesquisa.DataSource = Titulos
                    Pesquisa.CurrentCell = Pesquisa.Rows(0).Cells("CD_LANCAMENTO")
                    Dim Parcelas = Tabela("CD_LANCAMENTO", "NR_PARCELA")
                    Parcelas.Rows.Add("5", "1")
                    Dim Grade_Parcelas = Achar(Of DataGridView)(Tela, "dgv_Pesquisa_Parcela")
                    Grade_Parcelas.DataSource = Parcelas
                    Grade_Parcelas.CurrentCell = Grade_Parcelas.Rows(0).Cells("NR_PARCELA_PARCELAS")
                    Chamar(Tela, "Pesquisar_Baixa_Parcelas")
                    Dim Baixas = CType(CType(Achar(Of DataGridView)(Tela, "dgv_Pesquisa_Parcela_Baixa").DataSource, BindingSource).List, DataView).Table
                    For Each Baixa As DataRow In Baixas.Select("", "CD_CONTA_CORRENTE")
                        Liquidos.Add(CDec(Baixa("VL_LIQUIDO")).ToString("0.00", CultureInfo.InvariantCulture))
                    Next
                End Using
            End Sub)
        Assert.Equal({"100.00", "110.00"}, Liquidos.ToArray())
    End Sub

    ''' <summary>
    ''' After a search that showed a title with its instalment and payment, a new search finds no title: the instalment
    ''' and payment grids are emptied too, not left with the earlier title's rows.
    ''' </summary>
    <Fact>
    Public Sub Pesquisa_sem_titulos_esvazia_parcelas_e_baixas()
        Dim Parcelas_Mostradas As Integer = -1, Baixas_Mostradas As Integer = -1
        Com_Banco("CREATE TABLE SEL_FINANCEIRO_TITULOS_ARECEBER (CD_LANCAMENTO INT, DS_FILIAL_ENTIDADE VARCHAR(20)); " &
                  "CREATE TABLE SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA (CD_LANCAMENTO INT, DT_VENCIMENTO TIMESTAMP, NR_PARCELA INT, VL_PARCELA NUMERIC(12,2), " &
                  "VL_SALDO NUMERIC(12,2), DS_CODIGO_BARRA_LINHA_DIGITAVEL VARCHAR(60))",
            Sub()
                Variaveis.Codigo_Usuario = 0
                Using Tela = Tela_Teste.Desenhada(Of frm_PesqFinanceiro_Titulos_AReceber)()
                    Tela.CreateControl()
                    Dim Parcelas = Tabela("CD_LANCAMENTO", "NR_PARCELA")
                    Parcelas.Rows.Add("5", "1")
                    Dim Grade_Parcelas = Achar(Of DataGridView)(Tela, "dgv_Pesquisa_Parcela")
                    Grade_Parcelas.DataSource = Parcelas
                    Dim Baixas = Tabela("DT_PAGAMENTO", "VL_PAGAMENTO", "VL_JURO", "VL_DESCONTO", "VL_LIQUIDO")
                    Baixas.Rows.Add("01/12/2026", "100", "0", "0", "100")
                    Dim Grade_Baixas = Achar(Of DataGridView)(Tela, "dgv_Pesquisa_Parcela_Baixa")
                    Grade_Baixas.DataSource = Baixas
                    Chamar(Tela, "Pesquisar")
                    Parcelas_Mostradas = Linhas(Grade_Parcelas)
                    Baixas_Mostradas = Linhas(Grade_Baixas)
                End Using
            End Sub)
        Assert.Equal(0, Parcelas_Mostradas)
        Assert.Equal(0, Baixas_Mostradas)
    End Sub

End Class
