Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The remarks that the other notes screen (frm_Outras_Notas) writes when it bills a note: the cross-remarks with
''' the linked sale invoice of a third-party order and the taxes of the import additions, against a schema of this
''' test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK), ISNULL, and "+" of
''' texts as "||"). Also the note's detail screens (value adjustment, services), which read the open note from the
''' program's frm_Outras_Notas; each message box is answered by closing it, which is no "No".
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
        Dim Mensagens = Na_Nota("outras_1",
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
        Dim Mensagens = Na_Nota("outras_2",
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

    ''' <summary>SQL Server's dialect of the detail screens, for PostgreSQL: the note's total procedure is not run.</summary>
    Private Shared Function Traduzir_Detalhe(Sql As String) As String
        Return If(Sql.TrimStart().StartsWith("SP_TOTAL_NOTAS_EMITIDAS"), "SELECT 1", Tela_Teste.Sem_Dialeto(Sql))
    End Function

    ''' <summary>
    ''' Runs Acao with a designer-built screen of note 20 made the program's frm_Outras_Notas, the open note that the
    ''' detail screens read, in schema Esquema made by Tabelas.
    ''' </summary>
    Private Shared Function Na_Nota_Aberta(Esquema As String, Tabelas As String, Acao As Action(Of frm_Outras_Notas)) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traduzir_Detalhe,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Dim Forms = Tela_Teste.Formularios()
                Dim Aberta = Forms.GetType().GetField("m_frm_Outras_Notas", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                Using Tela = Tela_Teste.Desenhada(Of frm_Outras_Notas)()
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "20"
                    Aberta.SetValue(Forms, Tela)
                    Try
                        Acao(Tela)
                    Finally
                        Aberta.SetValue(Forms, Nothing)
                    End Try
                End Using
            End Sub)
    End Function

    ''' <summary>
    ''' Note 20 has one item, with an ICMS base of 100,00: an adjustment of -100,00 to the base, which takes it to zero
    ''' as the adjustments of the other taxes may, is written to the item.
    ''' </summary>
    <Fact>
    Public Sub Ajuste_negativo_igual_a_base_do_ICMS_e_gravado_no_item()
        Dim Ajustes As String() = Nothing
        Variaveis.Cod_Grupo_Usuario = ""
        Variaveis.X_Permissoes_Usuario_por_Filial = False
        Dim Mensagens = Na_Nota_Aberta("ajuste",
            "CREATE TABLE SEL_PESQUISA_PERMISSOES_USUARIOS (DS_NOMEFORM VARCHAR(60), CD_CODUSUARIO INT, X_INCLUIR BOOLEAN, X_ALTERAR BOOLEAN, X_EXCLUIR BOOLEAN); " &
            "INSERT INTO SEL_PESQUISA_PERMISSOES_USUARIOS VALUES ('frm_Outras_Notas_Ajuste', 1, TRUE, TRUE, TRUE); " &
            "CREATE TABLE TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA INT, CD_ITEM INT, VL_BASE_ICMS NUMERIC(15,2), VL_TOTAL NUMERIC(15,2), VL_AJUSTE_BASE_ICMS NUMERIC(15,2) DEFAULT 0); " &
            "INSERT INTO TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, CD_ITEM, VL_BASE_ICMS, VL_TOTAL) VALUES (20, 1, 100, 100)",
            Sub(Nota)
                Achar(Of TextBox)(Nota, "ed_VlBase_ICMS").Text = "100,00"
                Using Tela As New frm_Outras_Notas_Ajuste
                    Levantar(Tela, "OnLoad", EventArgs.Empty)
                    Achar(Of TextBox)(Tela, "txt_Valor").Text = "-100,00"
                    Achar(Of ToolStrip)(Tela, "bar_Menu").Items("btn_Executar").PerformClick()
                End Using
                Ajustes = Tela_Teste.Linhas("SELECT VL_AJUSTE_BASE_ICMS FROM TBL_NOTAS_EMITIDAS_ITENS")
            End Sub)
        Assert.DoesNotContain(Mensagens, Function(Texto) Texto.Contains("abaixo do Permitido"))
        Assert.Equal({"-100,00"}, Ajustes)
    End Sub

    ''' <summary>
    ''' Note 20 carries 50,00 of freight and no other costs or insurance: saving a service, after the question that
    ''' freight, other costs and insurance are cleared for the apportionment, clears the freight of the note and of
    ''' the note's screen.
    ''' </summary>
    <Fact>
    Public Sub Servico_gravado_com_frete_na_nota_zera_o_frete()
        Dim Frete As String() = Nothing, Frete_Tela As String = Nothing
        Dim Mensagens = Na_Nota_Aberta("observacoes_servicos",
            "CREATE TABLE TBL_NOTAS_EMITIDAS (CD_NOTA INT, VL_FRETE NUMERIC(15,2), VL_SEGURO NUMERIC(15,2), VL_OUTRAS NUMERIC(15,2)); " &
            "INSERT INTO TBL_NOTAS_EMITIDAS VALUES (20, 50, 0, 0)",
            Sub(Nota)
                Achar(Of TextBox)(Nota, "txt_VlFrete_NF").Text = "50,00"
                Achar(Of TextBox)(Nota, "txt_VlOutras").Text = "0,00"
                Achar(Of TextBox)(Nota, "txt_VlSeguro").Text = "0,00"
                Using Tela As New frm_Outras_Notas_Servicos
                    Achar(Of TextBox)(Tela, "ed_Nota").Text = "20"
                    Achar(Of ToolStrip)(Tela, "bar_Menu").Items("btn_Salvar").Enabled = True
                    GetType(frm_Outras_Notas_Servicos).GetMethod("Gravar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {CByte(0)})
                End Using
                Frete = Tela_Teste.Linhas("SELECT VL_FRETE FROM TBL_NOTAS_EMITIDAS")
                Frete_Tela = Achar(Of TextBox)(Nota, "txt_VlFrete_NF").Text
            End Sub)
        Assert.Contains(Mensagens, Function(Texto) Texto.StartsWith("Os Valores de Frete"))
        Assert.Equal({"0,00"}, Frete)
        Assert.Equal("0,00", Frete_Tela)
    End Sub

End Class
