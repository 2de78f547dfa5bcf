Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The collective trade-bill printing screen (frm_Financeiro_Impressao_Coletiva_Duplicata) as it stages the titles
''' to print for user 1, against a schema of each test (SQL Server's dialect translated: DBO., CONVERT(DATETIME, ..., 102)).
''' Titles 1, 2 and 3 of branches 1, 2 and 3 were issued on 01/12/2026, title 4 of branch 1 on 20/12/2026.
''' </summary>
Public Class Financeiro_Impressao_Coletiva_Duplicata_Tests

    Private Shared Function Traducao(Sql As String) As String
        Return Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)")
    End Function

    Private Const Colunas As String = "CD_LANCAMENTO INT, NR_PARCELA INT, CD_USUARIO INT, CD_CARTEIRA INT, DS_CARTEIRA VARCHAR(60), " &
        "CD_FORMA_PAGAMENTO INT, DS_FORMA_PAGAMENTO VARCHAR(60), VL_PARCELA NUMERIC(15,2), CD_FILIAL INT, DT_EMISSAO TIMESTAMP, " &
        "NR_DOCUMENTO NUMERIC(15,0), CD_CLIENTE INT, DS_CLIENTE VARCHAR(60), DT_VENCIMENTO TIMESTAMP"

    Private Const Tabelas As String =
        "CREATE TABLE TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (" & Colunas & ", X_GERAR INT); " &
        "CREATE TABLE SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (" & Colunas & "); " &
        "INSERT INTO SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO, NR_PARCELA, VL_PARCELA, CD_FILIAL, DT_EMISSAO, NR_DOCUMENTO, CD_CLIENTE) VALUES " &
        "(1, 1, 100, 1, '2026-12-01', 11, 7), (2, 1, 100, 2, '2026-12-01', 12, 7), (3, 1, 100, 3, '2026-12-01', 13, 7), (4, 1, 100, 1, '2026-12-20', 14, 7)"

    ''' <summary>The titles user 1 has staged after a search with the filters Preencher types.</summary>
    Private Shared Function Pesquisa(Esquema As String, Preencher As Action(Of Form)) As String()
        Dim Titulos As String() = Nothing
        Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Impressao_Coletiva_Duplicata)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_VlInicial").Text = "0"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_VlFinal").Text = "0"
                    Preencher(Tela)
                    Tela_Teste.Chamar(Tela, "Localizar")
                End Using
                Titulos = Tela_Teste.Linhas("SELECT CD_LANCAMENTO FROM TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_USUARIO = 1 ORDER BY CD_LANCAMENTO")
            End Sub)
        Return Titulos
    End Function

    ''' <summary>Searched up to 10/12/2026 with no initial date: the titles issued up to then are staged.</summary>
    <Fact>
    Public Sub Data_final_sem_data_inicial_traz_os_titulos_ate_ela()
        Dim Titulos = Pesquisa("duplicata_data",
            Sub(Tela) Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal_Emissao").Text = "10/12/2026")
        Assert.Equal({"1", "2", "3"}, Titulos)
    End Sub

    ''' <summary>Branches typed as "1;2": only the titles of branches 1 and 2 are staged.</summary>
    <Fact>
    Public Sub Filiais_separadas_por_ponto_e_virgula_filtram_os_titulos()
        Dim Titulos = Pesquisa("duplicata_filiais",
            Sub(Tela) Tela_Teste.Achar(Of TextBox)(Tela, "txt_Filial").Text = "1;2")
        Assert.Equal({"1", "2", "4"}, Titulos)
    End Sub

End Class
