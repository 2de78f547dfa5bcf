Imports System.Data
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The financial data maintenance screen (frm_Financeiro_Manutencao) as its designer builds it, in pt-BR, with the main
''' window built, for company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of each test. The grid reload
''' at the end of each job reads through OleDb, which Mono lacks; the tests read the tables instead.
''' </summary>
Public Class Financeiro_Manutencao_Tests

    ''' <summary>
    ''' SQL Server's dialect for PostgreSQL: Sem_Dialeto, CONVERT(DATETIME, 'x', 102) as a cast and "DELETE table" as
    ''' "DELETE FROM table".
    ''' </summary>
    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "CONVERT\(DATETIME, ?('[^']*'), ?102\)", "CAST($1 AS TIMESTAMP)", RegexOptions.IgnoreCase)
        Return Regex.Replace(Sql, "^DELETE (?!FROM )", "DELETE FROM ", RegexOptions.IgnoreCase)
    End Function

    Private Const Temporaria As String =
        "CREATE TABLE TMP_FINANCEIRO_MANUTENCAO (CD_USUARIO INT, CD_LANCAMENTO INT, CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(40), " &
            "DT_EMISSAO TIMESTAMP, DT_VENCIMENTO TIMESTAMP, NR_PARCELA INT, NR_DOCUMENTO INT, VL_PARCELA NUMERIC(14,2), " &
            "VL_SALDO NUMERIC(14,2), VL_TITULO NUMERIC(14,2), X_ATUALIZAR BOOLEAN DEFAULT FALSE); "

    ''' <summary>
    ''' The user searches open issued cheques: cheque 20, good for today, is listed with cheque 21, good for tomorrow.
    ''' </summary>
    <Fact>
    Public Sub Cheques_emitidos_em_aberto_incluem_os_bons_para_hoje()
        Dim Listados As String() = Nothing
        Tela_Teste.Na_Filial("manutencao_cheques_hoje",
            Temporaria &
            "CREATE TABLE TBL_USUARIOS (CD_CODUSUARIO INT, X_PESQUISA_TITULOS_CP INT); " &
            "INSERT INTO TBL_USUARIOS VALUES (1, 1); " &
            "CREATE TABLE SEL_FINANCEIRO_CHEQUES_EMITIDOS (CD_LANCAMENTO INT, CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(40), CD_EMPRESA INT, " &
                "CD_FILIAL INT, CD_CONTA_CORRENTE INT, DT_EMISSAO TIMESTAMP, DT_BOMPARA TIMESTAMP, NR_DOCUMENTO INT, " &
                "VL_CHEQUE NUMERIC(14,2), X_BAIXADO INT); " &
            "INSERT INTO SEL_FINANCEIRO_CHEQUES_EMITIDOS VALUES " &
                "(20, 7, 'ANA', 1, 1, 3, CURRENT_DATE - 10, CURRENT_DATE, 500, 100, 0), " &
                "(21, 7, 'ANA', 1, 1, 3, CURRENT_DATE - 10, CURRENT_DATE + 1, 501, 100, 0)",
            AddressOf Traducao,
            Sub()
                ' The server's date is read on the program's connection entry, whose search path is public.
                ConexaoBd.CnBanco.Execute("CREATE OR REPLACE FUNCTION public.GETDATE () RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'")
                Try
                    Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                    Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Manutencao)()
                        Tela_Teste.Achar(Of RadioButton)(Tela, "X_EmAberto").Checked = True
                        Tela.Cheques_Emitidos()
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP FUNCTION IF EXISTS public.GETDATE ()")
                End Try
                Listados = Tela_Teste.Linhas("SELECT CD_LANCAMENTO FROM TMP_FINANCEIRO_MANUTENCAO WHERE CD_USUARIO = 1 ORDER BY 1")
            End Sub)
        Assert.Equal({"20", "21"}, Listados)
    End Sub

    ''' <summary>
    ''' In the receivable write-offs view the user ticks the write-off of title 10 and runs the new payment date typed
    ''' as 1/3/2024: the write-off, its accounting entry and its cost-centre entry (competence 03/2024) all move to it.
    ''' </summary>
    <Fact>
    Public Sub Nova_data_de_baixa_sem_zeros_move_tambem_o_centro_de_custo()
        Dim Baixa As String() = Nothing
        Dim Contabil As String() = Nothing
        Dim Competencia As String() = Nothing
        Tela_Teste.Na_Filial("manutencao_baixa_data",
            Temporaria &
            "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS (CD_LANCAMENTO INT, CD_ID INT, DT_PAGAMENTO TIMESTAMP, CD_USUARIOAT INT); " &
            "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS VALUES (10, 7, '2024-02-10', 0); " &
            "CREATE TABLE TBL_CONTABIL_LANCAMENTOS_CTB (CD_LANCAMENTO INT, CD_ORIGEM INT, DT_LANCAMENTO TIMESTAMP, CD_USUARIOAT INT); " &
            "INSERT INTO TBL_CONTABIL_LANCAMENTOS_CTB VALUES (10, 6, '2024-02-10', 0); " &
            "CREATE TABLE TBL_CUSTOS_DESDOBRADOS (CD_LANCAMENTO INT, CD_ORIGEM INT, DT_LANCAMENTO TIMESTAMP, DT_COMPETENCIA VARCHAR(7), CD_USUARIOAT INT); " &
            "INSERT INTO TBL_CUSTOS_DESDOBRADOS VALUES (10, 11, '2024-02-10', '02/2024', 0)",
            AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Manutencao)()
                    Tela.CreateControl()
                    Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Exibir").SelectedIndex = 4
                    Dim Baixas As New DataTable
                    Baixas.Columns.Add("X_ATUALIZAR", GetType(Boolean))
                    Baixas.Columns.Add("CD_LANCAMENTO", GetType(Integer))
                    Baixas.Columns.Add("CD_ITEM", GetType(Integer))
                    Baixas.Columns.Add("DT_PAGAMENTO", GetType(Date))
                    Baixas.Rows.Add(True, 10, 7, New Date(2024, 2, 10))
                    Dim Grade = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                    Grade.AutoGenerateColumns = False
                    Grade.DataSource = Baixas
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Para").Text = "1/3/2024"
                    Tela_Teste.Chamar(Tela, "AtualizarBaixasCPCR")
                End Using
                Baixa = Tela_Teste.Linhas("SELECT TO_CHAR(DT_PAGAMENTO, 'YYYY-MM-DD') FROM TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS")
                Contabil = Tela_Teste.Linhas("SELECT TO_CHAR(DT_LANCAMENTO, 'YYYY-MM-DD') FROM TBL_CONTABIL_LANCAMENTOS_CTB")
                Competencia = Tela_Teste.Linhas("SELECT TO_CHAR(DT_LANCAMENTO, 'YYYY-MM-DD') || ' ' || DT_COMPETENCIA FROM TBL_CUSTOS_DESDOBRADOS")
            End Sub)
        Assert.Equal({"2024-03-01"}, Baixa)
        Assert.Equal({"2024-03-01"}, Contabil)
        Assert.Equal({"2024-03-01 03/2024"}, Competencia)
    End Sub

End Class
