' Builds a throwaway PostgreSQL schema holding the notes, their items and the import list, then
' calls the screen's load for three codes in a row on one open screen. After each call it records
' the code and carrier shown; at the end it reads back what was staged for user 1. State is shared
' through ConexaoBd.CnBanco and the Variaveis fields, so the connection must be open and
' translated before the schema is made, and the search path set before any table is created.
Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The entries import screen (frm_Importar_Lancamentos) as the other-notes search loads the notes the
''' user picks into it: Get_Outras_Notas, once a picked note, puts the note's header on the screen and
''' stages its items in the user's import list (TMP_IMPORTAR_LANCAMENTOS), from a schema of this test.
''' The main window stands without its login (Tela_Teste.Principal_Sem_Login). The program writes SQL
''' Server's dialect: the test connection drops the NOLOCK hint and takes dbo for the schema.
''' </summary>
Public Class Importar_Lancamentos_Tests

    ''' <summary>
    ''' The schema is dropped with CASCADE both before and after the run, so one left behind by an
    ''' aborted run does not make CREATE SCHEMA fail.
    ''' </summary>
    Private Const Esquema As String = "importar_lancamentos_teste"

    ''' <summary>
    ''' For example, "SELECT * FROM dbo.TBL_FRETES WITH (NOLOCK)" becomes "SELECT * FROM
    ''' TBL_FRETES". The dbo prefix is removed in any letter case, but the hint is removed only as
    ''' written, with its leading space.
    ''' </summary>
    Private Shared Function Traducao(Sql As String) As String
        Return Regex.Replace(Replace(Sql, " WITH (NOLOCK)", ""), "\bDBO\.", "", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Note 7 (carrier 3, two items), then note 8 (no carrier, one item), then a code no note has: the
    ''' carrier of note 7 is not shown for note 8, and the code not found stages nothing, so note 8 stays
    ''' on the screen and each item is staged once.
    ''' </summary>
    <Fact>
    Public Sub Nota_sem_transportador_limpa_o_da_anterior_e_codigo_nao_achado_nao_importa_de_novo()
        ' One entry per loaded code, as code:carrier code:carrier name.
        Dim Telas As New List(Of String)
        ' One entry per staged item, as entry:registered item.
        Dim Itens As New List(Of String)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                ' Hooked before any command runs. The test's own commands carry neither the hint
                ' nor dbo, so they pass through unchanged.
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, AddressOf Traducao)
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ' Makes the program's unqualified table names resolve to this schema.
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_FRETES (CD_FRETE INT, DS_FRETE VARCHAR(40)); INSERT INTO TBL_FRETES VALUES (1, 'CIF')")
                    ' Note 7 has carrier 3 and note 8 has a NULL carrier; that difference is what
                    ' the test checks.
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_NOTAS_EMITIDAS (CD_NOTA INT, CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(40), CD_TRANSPORTADOR INT, DS_TRANSPORTADOR VARCHAR(40), " &
                                              "DS_CIDADE_ENTIDADE VARCHAR(40), DS_UF_ENTIDADE VARCHAR(2), NR_CPFCNPJ_ENTIDADE VARCHAR(18), NR_TELEFONE_ENTIDADE VARCHAR(20), DT_EMISSAO DATE, " &
                                              "CD_CARTEIRA INT, DS_CARTEIRA VARCHAR(40), CD_FORMA_PAGAMENTO INT, DS_FORMA_PAGAMENTO VARCHAR(40), CD_VENDEDOR INT, DS_VENDEDOR VARCHAR(40), " &
                                              "CD_TRANSPORTADOR_REDESPACHO INT, DS_TRANSPORTADOR_REDESPACHO VARCHAR(40), CD_FRETE INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_NOTAS_EMITIDAS VALUES " &
                                              "(7, 10, 'CLIENTE', 3, 'TRANSPORTADORA TRES', 'CIDADE', 'SP', '11222333000181', NULL, '2026-12-01', 1, 'CARTEIRA', 1, 'A VISTA', 5, 'VENDEDOR', NULL, NULL, 1), " &
                                              "(8, 10, 'CLIENTE', NULL, NULL, 'CIDADE', 'SP', '11222333000181', NULL, '2026-12-02', 1, 'CARTEIRA', 1, 'A VISTA', 5, 'VENDEDOR', NULL, NULL, 1)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_NOTAS_EMITIDAS_ITENS (CD_NOTA INT, CD_ITEM INT, CD_VENDEDOR INT, CD_CME INT, DS_CME VARCHAR(40), CD_LOTE INT, CD_ALMOXARIFADO INT, " &
                                              "CD_MATERIAL INT, NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2), VL_TOTAL NUMERIC(12,2), DS_MATERIAL VARCHAR(40), DS_UNIDADE VARCHAR(6), " &
                                              "AL_ICMS NUMERIC(6,2), AL_IPI NUMERIC(6,2), AL_PIS NUMERIC(6,2), AL_COFINS NUMERIC(6,2), PR_REDUCAO NUMERIC(6,2), DS_INFO_ADICIONAL_NFE VARCHAR(100), " &
                                              "X_PROMOCAO BOOLEAN, CD_NOME_PROMOCAO INT, DT_INICIO_PROMOCAO DATE, DT_FIM_PROMOCAO DATE, NR_ITEM_ORDEM_COMPRA INT, DS_PEDIDO_COMPRA_NFE VARCHAR(20), " &
                                              "AL_FCP NUMERIC(6,2), AL_FCP_ST NUMERIC(6,2))")
                    ' Only the columns named here are filled; every other item column stays NULL.
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_NOTAS_EMITIDAS_ITENS (CD_NOTA, CD_ITEM, CD_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL) VALUES " &
                                              "(7, 1, 100, 2, 10, 20, 'PARAFUSO'), (7, 2, 101, 1, 5, 5, 'PORCA'), (8, 1, 102, 3, 2, 6, 'ARRUELA')")
                    ' The items are reachable under both names and return the same rows.
                    ConexaoBd.CnBanco.Execute("CREATE VIEW TBL_NOTAS_EMITIDAS_ITENS AS SELECT * FROM SEL_NOTAS_EMITIDAS_ITENS")
                    ' CD_ID is SERIAL, so each staged row gets an increasing id without the
                    ' program supplying one.
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TMP_IMPORTAR_LANCAMENTOS (CD_ID SERIAL, CD_LANCAMENTO INT, CD_ITEM INT, CD_ITEM_CADASTRO INT, CD_VENDEDOR INT, CD_CME INT, DS_CME VARCHAR(40), " &
                                              "CD_LOTE INT, CD_ALMOXARIFADO INT, CD_MATERIAL INT, CD_USUARIO INT, NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2), VL_TOTAL NUMERIC(12,2), " &
                                              "DS_MATERIAL VARCHAR(40), DS_UNIDADE VARCHAR(6), CD_IMPORTACAO INT, AL_ICMS NUMERIC(6,2), AL_IPI NUMERIC(6,2), PR_PIS NUMERIC(6,2), PR_COFINS NUMERIC(6,2), " &
                                              "PR_REDUCAO NUMERIC(6,2), DS_OBS VARCHAR(100), X_PROMOCAO BOOLEAN, CD_NOME_PROMOCAO INT, DT_INICIO_PROMOCAO DATE, DT_FIM_PROMOCAO DATE, " &
                                              "NR_ITEM_ORDEM_COMPRA INT, DS_PEDIDO_COMPRA_NFE VARCHAR(20), AL_FCP NUMERIC(6,2), AL_FCP_ST NUMERIC(6,2))")
                    ' The grid reads the import list through its view.
                    ConexaoBd.CnBanco.Execute("CREATE VIEW SRE_TMP_IMPORTAR_LANCAMENTOS AS SELECT CD_ITEM, CD_MATERIAL, NULL::VARCHAR AS CD_IDENTIFICACAO, DS_MATERIAL, NR_QUANTIDADE, " &
                                              "NR_QUANTIDADE AS NR_QUANTIDADE_FATURADA, NR_QUANTIDADE AS NR_QUANTIDADE_SALDO, NR_QUANTIDADE AS NR_QUANTIDADE_FATURAR, 0 AS NR_ESTOQUE_ATUAL, " &
                                              "VL_UNITARIO, VL_TOTAL, 0 AS VL_DESCONTO, VL_TOTAL AS VL_TOTAL_LIQUIDO, 0 AS X_SERVICO, CD_ID, NULL::DATE AS DT_ENTREGA, CD_LANCAMENTO, CD_USUARIO " &
                                              "FROM TMP_IMPORTAR_LANCAMENTOS")
                    ' The staged rows are read back filtered on this user at the end.
                    Variaveis.Codigo_Usuario = 1
                    Variaveis.txt_DescCampo = ""

                    Using Tela As New frm_Importar_Lancamentos
                        Tela.CreateControl()
                        ' No note row has code 99, so the third call finds nothing.
                        For Each Nota As Long In {7, 8, 99}
                            ' The code is handed over through this shared field, as the search
                            ' would leave it after a pick.
                            Variaveis.Codigo_Pesquisado = Nota
                            Tela.Get_Outras_Notas()
                            ' Read after every call, so the 99 row shows what that call left on
                            ' the screen.
                            Telas.Add(Achar(Of Label)(Tela, "lbl_Codigo").Text & ":" & Achar(Of TextBox)(Tela, "txt_Transportador").Text & ":" & Achar(Of Label)(Tela, "lbl_Transportador").Text)
                        Next
                    End Using
                    ' In PostgreSQL a NULL on either side of || makes the whole value NULL.
                    Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT CD_LANCAMENTO || ':' || CD_ITEM_CADASTRO AS DS FROM TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = 1 ORDER BY CD_ITEM")
                    Do While Not Rs.EOF
                        Itens.Add(CStr(Rs.Fields("DS").Value))
                        Rs.MoveNext()
                    Loop
                    Rs.Close()
                Finally
                    ' Runs even when a step above fails, so no test tables outlive the test.
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    ' Clears the main window that Principal_Sem_Login set up at the start.
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        ' The third entry repeats note 8 because code 99 leaves the screen as it was, and note 8's
        ' empty carrier shows that note 7's carrier was cleared.
        Assert.Equal({"7:3:TRANSPORTADORA TRES", "8::", "8::"}, Telas.ToArray())
        ' Three rows, two from note 7 and one from note 8: the 99 call staged nothing, and note
        ' 7's items were not staged again.
        Assert.Equal({"7:1", "7:2", "8:1"}, Itens.ToArray())
    End Sub

End Class
