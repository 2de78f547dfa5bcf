Imports System.Globalization
Imports System.Threading
Imports dalroLor

''' <summary>
''' The collective invoice printing screen (frm_Impressao_Coletiva_Notas_Fiscais) as its designer builds it, in pt-BR, for
''' company 1, branch 1 and user 1, on a schema of each test.
''' </summary>
Public Class Impressao_Coletiva_Notas_Fiscais_Tests

    ''' <summary>SQL Server's dialect for PostgreSQL: Sem_Dialeto, LEN as LENGTH and the note's + as ||.</summary>
    Private Shared Function Traducao(Sql As String) As String
        Return Replace(Replace(Tela_Teste.Sem_Dialeto(Sql), "LEN(", "LENGTH("), "DS_OBS + ", "DS_OBS || ")
    End Function

    ''' <summary>
    ''' Invoice 40, note "ENTREGA", with a cumulative retention of 1.000,00 at PIS 0,65 (the month's services, read on the
    ''' program's connection entry, stay under the retention floor): the retention text is appended once, and a second
    ''' run, as on a reprint, leaves the note as it is.
    ''' </summary>
    <Fact>
    Public Sub Retencao_nao_se_repete_na_observacao_ao_rodar_de_novo()
        Dim Obs As String() = Nothing
        Tela_Teste.Na_Filial("impressao_coletiva_retencao",
            "CREATE TABLE TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO INT, DS_OBS VARCHAR(500)); " &
            "INSERT INTO TBL_NOTAS_FATURAMENTO VALUES (40, 'ENTREGA'); " &
            Tela_Teste.Tabela_Relatorio("TBL_NOTAS_FATURAMENTO_RETENCAO_IMPOSTOS_CUMULATIVO", "CD_LANCAMENTO, VL_ACUMULADO, VL_TOTAL_SERVICOS_NF, AL_PIS, AL_COFINS, AL_CSLL, AL_IRRF") &
            "INSERT INTO TBL_NOTAS_FATURAMENTO_RETENCAO_IMPOSTOS_CUMULATIVO VALUES (40, 1000, 1000, 0.65, 0, 0, 0)",
            AddressOf Traducao,
            Sub()
                Dim Publicos = {"TABLE IF EXISTS public.TBL_NOTAS_FATURAMENTO", "TABLE IF EXISTS public.TBL_EMPRESAS", "FUNCTION IF EXISTS public.YEAR (TIMESTAMP)",
                                "FUNCTION IF EXISTS public.MONTH (TIMESTAMP)", "FUNCTION IF EXISTS public.ISNULL (NUMERIC, INT)"}
                For Each Objeto In Publicos
                    ConexaoBd.CnBanco.Execute("DROP " & Objeto)
                Next
                ConexaoBd.CnBanco.Execute("CREATE TABLE public.TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO INT, CD_EMPRESA INT, CD_CLIENTE INT, DT_EMISSAO TIMESTAMP, " &
                    "VL_SERVICOS NUMERIC(15,2), X_CANCELADA NUMERIC); CREATE TABLE public.TBL_EMPRESAS (CD_EMPRESA INT, VL_MINIMO_RETENCAO_PCC NUMERIC(15,2)); " &
                    "CREATE FUNCTION public.YEAR (TIMESTAMP) RETURNS INT LANGUAGE SQL AS 'SELECT CAST(EXTRACT(YEAR FROM $1) AS INT)'; " &
                    "CREATE FUNCTION public.MONTH (TIMESTAMP) RETURNS INT LANGUAGE SQL AS 'SELECT CAST(EXTRACT(MONTH FROM $1) AS INT)'; " &
                    "CREATE FUNCTION public.ISNULL (NUMERIC, INT) RETURNS NUMERIC LANGUAGE SQL AS 'SELECT COALESCE($1, $2)'")
                Try
                    Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                    Using Tela = Tela_Teste.Desenhada(Of frm_Impressao_Coletiva_Notas_Fiscais)()
                        Tela_Teste.Chamar(Tela, "Gerar_Informacoes_Imposto_Cumulativo", "40")
                        Tela_Teste.Chamar(Tela, "Gerar_Informacoes_Imposto_Cumulativo", "40")
                    End Using
                    Obs = Tela_Teste.Linhas("SELECT DS_OBS FROM TBL_NOTAS_FATURAMENTO")
                Finally
                    For Each Objeto In Publicos
                        ConexaoBd.CnBanco.Execute("DROP " & Objeto)
                    Next
                End Try
            End Sub)
        Assert.Equal({"ENTREGA Retenções de Impostos: Valor Total: 1.000,00 PIS..: % 0,65 R$ 6,50"}, Obs)
    End Sub

End Class
