Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The entry note search (frm_PesqNotaFiscal_Entrada) as it takes what other notes already returned off the user's
''' temporary return rows, for the release import screen, against a schema of this test in the PostgreSQL test
''' database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class PesqNotaFiscal_Entrada_Tests

    Private Const Esquema As String = "pesq_entrada"

    ''' <summary>
    ''' The user's temporary table holds entries 10 and 20, each with 10 of material 7; an authorized note returned 4 of
    ''' entry 10's material 7. Updating entry 10 for the release import leaves 6 to import and 6 in balance on entry 10,
    ''' and entry 20 keeps its 10 and 10.
    ''' </summary>
    <Fact>
    Public Sub Devolvido_de_uma_entrada_nao_baixa_a_outra_entrada_com_o_mesmo_material()
        Dim Quantidades As String() = Nothing
        Dim Mostradas As List(Of String) =
            Tela_Teste.Na_Filial(Esquema,
                "CREATE TABLE TBL_NOTAS_EMITIDAS (CD_NOTA INT, CD_STATUS INT); INSERT INTO TBL_NOTAS_EMITIDAS VALUES (1, 2); " &
                "CREATE TABLE TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS (CD_NOTA INT, CD_LANCAMENTO_ORIGEM INT); " &
                "INSERT INTO TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS VALUES (1, 10); " &
                "CREATE TABLE SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_OUTRAS_NF (CD_ENTRADA INT, CD_MATERIAL INT, NR_QUANTIDADE_FATURADA NUMERIC(12,3), CD_STATUS_NF INT); " &
                "INSERT INTO SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_OUTRAS_NF VALUES (10, 7, 4, 2); " &
                "CREATE TABLE TMP_DEVOLUCOES_AUTOMATICAS (CD_LANCAMENTO INT, CD_MATERIAL INT, CD_USUARIO INT, NR_QUANTIDADE_IMPORTAR NUMERIC(12,3), NR_QUANTIDADE_SALDO NUMERIC(12,3)); " &
                "INSERT INTO TMP_DEVOLUCOES_AUTOMATICAS VALUES (10, 7, 1, 10, 10), (20, 7, 1, 10, 10)",
                AddressOf Tela_Teste.Sem_Dialeto,
                Sub()
                    Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                    Variaveis.frm_Chamou = "frm_Importar_Lancamentos"
                    Using Tela = Tela_Teste.Desenhada(Of frm_PesqNotaFiscal_Entrada)()
                        GetType(frm_PesqNotaFiscal_Entrada).GetField("X_Devolucao", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, True)
                        GetType(frm_PesqNotaFiscal_Entrada).GetMethod("Atualizar_Quantidades_Devolucao", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {"10", True})
                    End Using
                    Variaveis.frm_Chamou = ""
                    Quantidades = Tela_Teste.Linhas("SELECT CD_LANCAMENTO || ':' || CAST(NR_QUANTIDADE_IMPORTAR AS INT) || '/' || CAST(NR_QUANTIDADE_SALDO AS INT) " &
                                                    "FROM TMP_DEVOLUCOES_AUTOMATICAS ORDER BY CD_LANCAMENTO")
                End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal({"10:6/6", "20:10/10"}, Quantidades)
    End Sub

End Class
