Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The remarks that the other notes screen (frm_Outras_Notas) writes when it bills a note: the cross-remarks with
''' the linked sale invoice of a third-party order and the taxes of the import additions, against a schema of this
''' test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK), ISNULL, and "+" of
''' texts as "||").
''' </summary>
Public Class Outras_Notas_Observacoes_Tests

    ''' <summary>SQL Server's dialect as this screen writes it, for PostgreSQL.</summary>
    Private Shared Function Traduzir(Sql As String) As String
        Return Replace(Replace(Tela_Teste.Sem_Dialeto(Sql), "ISNULL(", "COALESCE(", Compare:=CompareMethod.Text), " + ", " || ")
    End Function

    ''' <summary>Runs Acao on a designer-built screen with lbl_Cod of note 20, in schema Esquema made by Tabelas.</summary>
    Private Shared Function Na_Nota(Esquema As String, Tabelas As String, Acao As Action(Of frm_Outras_Notas)) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traduzir,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Outras_Notas)()
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "20"
                    Acao(Tela)
                End Using
            End Sub)
    End Function

    Private Shared Sub Chamar(Tela As frm_Outras_Notas, Metodo As String)
        GetType(frm_Outras_Notas).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Tela, Nothing)
    End Sub

    ''' <summary>
    ''' Note 20, without remarks, is linked to sale invoice 70, whose remarks say "ENTREGAR NO DEPOSITO" and whose
    ''' customer has no name: the issuer's text is added after the sale invoice's remarks, and note 20 gets the
    ''' customer's address only, without the issuer's text.
    ''' </summary>
    <Fact>
    Public Sub Observacoes_venda_ordem_somam_se_as_da_nota_de_venda_e_so_trazem_o_cliente()
        Dim Venda As String() = Nothing, Nota As String() = Nothing
        Const Colunas_Redespacho As String = "NULL::VARCHAR AS NR_DOCUMENTO, NULL::VARCHAR AS DS_TRANSPORTADOR_REDESPACHO, NULL::VARCHAR AS DS_ENDERECO_TRANSPORTADOR_REDESPACHO, " &
                                             "NULL::VARCHAR AS NR_NUMERO_TRANSPORTADOR_REDESPACHO, NULL::VARCHAR AS DS_CIDADE_TRANSPORTADOR_REDESPACHO, " &
                                             "NULL::VARCHAR AS DS_UF_TRANSPORTADOR_REDESPACHO, NULL::VARCHAR AS NR_IE_TRANSPORTADOR_REDESPACHO, NULL::VARCHAR AS NR_CPFCNPJ_TRANSPORTADOR_REDESPACHO, "
        Dim Mensagens = Na_Nota("i81_outras_1",
            "CREATE TABLE TBL_NOTAS_EMITIDAS (CD_NOTA INT, CD_NOTA_FATURAMENTO_VENDA_ORDEM INT, DS_OBS VARCHAR(1000)); " &
            "INSERT INTO TBL_NOTAS_EMITIDAS VALUES (20, 70, NULL); " &
            "CREATE TABLE TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO INT, DS_OBS VARCHAR(1000)); " &
            "INSERT INTO TBL_NOTAS_FATURAMENTO VALUES (70, 'ENTREGAR NO DEPOSITO'); " &
            "CREATE VIEW SEL_NOTAS_EMITIDAS AS SELECT CD_NOTA, 'FAZENDA BOA'::VARCHAR AS DS_ENTIDADE, NULL::VARCHAR AS DS_ENDERECO_ENTIDADE, " &
            "NULL::VARCHAR AS NR_NUMERO_ENTIDADE, NULL::VARCHAR AS DS_BAIRRO_ENTIDADE, NULL::VARCHAR AS DS_CIDADE_ENTIDADE, NULL::VARCHAR AS DS_UF_ENTIDADE, " &
            "NULL::VARCHAR AS NR_IE_ENTIDADE, NULL::VARCHAR AS NR_CPFCNPJ_ENTIDADE, " & Colunas_Redespacho & "DS_OBS FROM TBL_NOTAS_EMITIDAS; " &
            "CREATE VIEW SEL_NOTAS_FATURAMENTO AS SELECT CD_LANCAMENTO, NULL::VARCHAR AS DS_CLIENTE, 'RUA B'::VARCHAR AS DS_ENDERECO_CLIENTE, " &
            "NULL::VARCHAR AS NR_NUMERO_CLIENTE, NULL::VARCHAR AS DS_BAIRRO_CLIENTE, NULL::VARCHAR AS DS_CIDADE_CLIENTE, NULL::VARCHAR AS DS_UF_CLIENTE, " &
            "NULL::VARCHAR AS NR_IE, NULL::VARCHAR AS NR_CPFCNPJ_CLIENTE, " & Colunas_Redespacho & "DS_OBS FROM TBL_NOTAS_FATURAMENTO",
            Sub(Tela)
                Chamar(Tela, "Atualiza_Observacoes_Venda_Ordem")
                Venda = Tela_Teste.Linhas("SELECT DS_OBS FROM TBL_NOTAS_FATURAMENTO")
                Nota = Tela_Teste.Linhas("SELECT DS_OBS FROM TBL_NOTAS_EMITIDAS")
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"ENTREGAR NO DEPOSITO EMITENTE: FAZENDA BOA,"}, Venda)
        Assert.Equal({"RUA B,"}, Nota.Select(Function(t) t.Trim()).ToArray())
    End Sub

    ''' <summary>
    ''' Note 20 with import additions is billed again after its items' PIS and Cofins changed (now 1,50 and 7,00):
    ''' the remarks keep the user's text and carry the new tax values once, the old ones (1,00 and 4,60) taken out.
    ''' </summary>
    <Fact>
    Public Sub Adicoes_trocam_os_impostos_das_observacoes_que_mudaram()
        Dim Obs As String() = Nothing
        Dim Mensagens = Na_Nota("i81_outras_2",
            "CREATE TABLE TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES (CD_NOTA INT); " &
            "INSERT INTO TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES VALUES (20); " &
            "CREATE TABLE TBL_NOTAS_EMITIDAS (CD_NOTA INT, DS_OBS VARCHAR(1000)); " &
            "INSERT INTO TBL_NOTAS_EMITIDAS VALUES (20, NULL); " &
            "CREATE TABLE TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA INT, VL_PIS NUMERIC, VL_COFINS NUMERIC, VL_OUTRAS NUMERIC, VL_FCP_ICMS NUMERIC); " &
            "INSERT INTO TBL_NOTAS_EMITIDAS_ITENS VALUES (20, 1, 3, 0, 0), (20, 0.5, 4, 0, 0)",
            Sub(Tela)
                Achar(Of TextBox)(Tela, "txt_OBS").Text = "MERCADORIA IMPORTADA Valor Pis: 1,00 Valor Cofins: 4,60 Valor Outras: 0,00 Valor FCP ICMS: 0,00"
                Tela.Gerar_Adicoes()
                Obs = Tela_Teste.Linhas("SELECT DS_OBS FROM TBL_NOTAS_EMITIDAS")
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"MERCADORIA IMPORTADA Valor Pis: 1,50 Valor Cofins: 7,00 Valor Outras: 0,00 Valor FCP ICMS: 0,00"}, Obs)
    End Sub

End Class
