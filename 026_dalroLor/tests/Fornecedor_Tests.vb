Imports System.Reflection
Imports dalroLor

''' <summary>
''' The supplier register (frm_Fornecedor) as it loads a supplier and its company's settings, against a schema of this
''' test in the PostgreSQL test database.
''' </summary>
Public Class Fornecedor_Tests

    ''' <summary>The columns Localizar reads from SEL_FORNECEDORES.</summary>
    Private Const Colunas As String =
        "CD_ATIVIDADE_FEDERAL CD_CARTEIRA CD_CENTRO_CUSTO CD_CIDADE CD_CLASSIFICACAO_FORNECEDOR CD_CONTABIL_HISTORICO_FORNECEDOR_DESCONTO " &
        "CD_CONTABIL_HISTORICO_FORNECEDOR_JUROS CD_CONTABIL_HISTORICO_FORNECEDOR_MULTA CD_CONTABIL_HISTORICO_VARIACAO CD_CONTA_CONTABIL_FORNECEDOR_DESCONTO " &
        "CD_CONTA_CONTABIL_FORNECEDOR_DESPESA CD_CONTA_CONTABIL_FORNECEDOR_JUROS CD_CONTA_CONTABIL_FORNECEDOR_MULTA CD_CONTA_CONTABIL_FORNECEDOR_VARIACAO " &
        "CD_CONTA_GERENCIAL_COMPRAS CD_ENTIDADE CD_FORMA_PAGAMENTO CD_FRETE CD_GRUPO CD_OPERADORA CD_ORIGEM CD_REGIAO CD_TIPO CD_TIPO_DESCONTO_FUNRURAL " &
        "CD_TIPO_LOGRADOURO_CIDASC CD_TRANSPORTADOR CD_VENDEDOR DS_ATIVIDADE_FEDERAL DS_BAIRRO DS_CARTEIRA DS_CENTRO_CUSTO DS_CIDADE " &
        "DS_CLASSIFICACAO_FORNECEDOR DS_COMENTARIO DS_COMPLEMENTO DS_CONJUGUE DS_CONTATO DS_CONTA_DESCONTO DS_CONTA_GERENCIAL DS_CONTA_JUROS " &
        "DS_CONTA_MULTA DS_CONTA_VARIACAO DS_EMAIL DS_EMPRESAANT DS_ENDERECO DS_ENTIDADE DS_ESCOLARIDADE DS_FANTASIA DS_FILIAL_ENTIDADE " &
        "DS_FORMA_PAGAMENTO DS_FRETE DS_GRUPO DS_HISTORICO_DESCONTO DS_HISTORICO_JUROS DS_HISTORICO_MULTA DS_HISTORICO_VARIACAO DS_HOME_PAGE " &
        "DS_LETRA DS_LOGIN DS_LOGINAT DS_MAE DS_NATURALIDADE DS_OBS DS_OPERADORA DS_ORIGEM DS_PAI DS_PROFISSAO DS_REGIAO DS_TIPO " &
        "DS_TIPO_LOGRADOURO_CIDASC DS_UF DT_ANIVERSARIO DT_ATUALIZACAO DT_CADASTRO NR_CAIXAPOSTAL NR_CELULAR NR_CEP NR_CPFCNPJ NR_CRC_CONTADOR " &
        "NR_DDD NR_DDD_CELULAR NR_DDD_FAX NR_FAX NR_IE NR_IE_PRODUTOR_RURAL NR_IE_SUBSTITUTO NR_INSCMUNICIPAL NR_MELHOR_DIA NR_NUMERO " &
        "NR_REGISTRO_INTERNACIONAL NR_RG NR_SEQUENCIAL NR_TELEFONE PR_COTA_CAPITAL_FUNRURAL PR_RAT_FUNRURAL X_ATIVO X_BLOQUEAR_NF_VENDA " &
        "X_DESCONTAR_RETENCAO_FORNECEDOR_TOTAL_NF X_ENVIAR_BOLETO_PDF X_ENVIAR_DANFE_PDF X_ESTRANGEIRA X_EXIBIR_MOVIMENTACAO_ORDEM_COMPRA " &
        "X_FORNECEDOR_DESPESA X_PRODUTOR_RURAL X_UTILIZA_GRADE_TRIBUTARIA"

    Private Shared Function Fornecedores() As String
        Dim Nomes = Colunas.Split(" "c)
        Dim Definicoes = Nomes.Select(Function(c) c & If(c.StartsWith("DS_"), " VARCHAR(60)", If(c.StartsWith("DT_"), " TIMESTAMP", If(c.StartsWith("PR_"), " NUMERIC(14,2)", " INT"))))
        Dim Marcas = Nomes.Where(Function(c) c.StartsWith("X_")).ToArray()
        Return "CREATE TABLE SEL_FORNECEDORES (" & String.Join(", ", Definicoes) & "); " &
               "INSERT INTO SEL_FORNECEDORES (CD_ENTIDADE, DS_ENTIDADE, DS_LOGIN, " & String.Join(", ", Marcas) & ") " &
               "VALUES (5, 'FORNECEDOR', 'ANA'" & String.Concat(Marcas.Select(Function(c) ", 0")) & "); "
    End Function

    ''' <summary>
    ''' A supplier whose RAT percentage is blank, and one whose carrier code is an entity not flagged as a carrier, are
    ''' loaded whole: the fields after them (the user who registered the supplier among them) are filled.
    ''' </summary>
    <Theory>
    <InlineData("NULL", "NULL")>
    <InlineData("2.5", "9")>
    Public Sub Fornecedor_sem_RAT_ou_com_transportador_nao_marcado_carrega_os_campos_seguintes(Rat As String, Transportador As String)
        Dim Usuario As String = Nothing
        Tela_Teste.Na_Filial("fornecedor_localizar",
            Fornecedores() &
            "UPDATE SEL_FORNECEDORES SET PR_RAT_FUNRURAL = " & Rat & ", CD_TRANSPORTADOR = " & Transportador & "; " &
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(60), X_TRANSPORTADOR INT); " &
            "INSERT INTO TBL_ENTIDADES VALUES (9, 'CLIENTE', 0)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Fornecedor)()
                    Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT True AS X_INCLUIR, True AS X_EXCLUIR, True AS X_ALTERAR")
                    Tela_Teste.Definir(Tela, "TbPermissoes", Rs)
                    Tela_Teste.Definir(Tela, "TbClientes", New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient})
                    Tela_Teste.Definir(Tela, "Vetor_Dados_Anterior", New String(0) {})
                    ' The product's designer gives this combo its two items; the layout built here has none.
                    Tela_Teste.Achar(Of ComboBox)(Tela, "cmbTipoDescontoFunrural").Items.AddRange({"Desconto sobre a Comercialização", "Desconto sobre a Folha de Pagamento"})
                    Variaveis.Codigo_Pesquisado = 5
                    Tela_Teste.Chamar(Tela, "Localizar")
                    Usuario = CType(GetType(frm_Fornecedor).GetProperty("lbl_Usuario", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ToolStripStatusLabel).Text
                End Using
            End Sub)
        Assert.Equal("ANA", Usuario)
    End Sub

    ''' <summary>
    ''' A company whose automatic advance-account flag was never set (NULL) still gives the screen its advance account
    ''' code.
    ''' </summary>
    <Fact>
    Public Sub Empresa_sem_marca_de_conta_de_adiantamento_ainda_da_a_conta()
        Dim Conta As Object = Nothing
        Tela_Teste.Na_Filial("fornecedor_empresa",
            "CREATE TABLE TBL_EMPRESAS (CD_EMPRESA INT, X_GERAR_CONTA_ADIANTAMENTO_FORNECEDOR_AUTOMATICO INT, " &
            "CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR_AUTOMATICO INT, CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO INT); " &
            "INSERT INTO TBL_EMPRESAS VALUES (1, NULL, 123, NULL)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Fornecedor)()
                    Tela_Teste.Chamar(Tela, "Carrega_Configuracoes_Empresa")
                    Conta = GetType(frm_Fornecedor).GetField("Cod_Conta_CTB_Adto_Fornecedor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela)
                End Using
            End Sub)
        Assert.Equal("123", Conta)
    End Sub

    ''' <summary>
    ''' Supplier 5 has a document and a material linked, and an entry note still names it, so its entity row can't be
    ''' deleted: deleting the supplier leaves the document and the material in place as well.
    ''' </summary>
    <Fact>
    Public Sub Fornecedor_que_nao_pode_ser_excluido_mantem_documentos_e_materiais()
        Dim Vinculados As String() = Nothing
        Tela_Teste.Na_Filial("fornecedor_excluir",
            "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT PRIMARY KEY, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); INSERT INTO TBL_ENTIDADES VALUES (5, 0, NULL); " &
            "CREATE TABLE TBL_NOTAS_ENTRADA (CD_LANCAMENTO INT, CD_FORNECEDOR INT REFERENCES TBL_ENTIDADES); INSERT INTO TBL_NOTAS_ENTRADA VALUES (1, 5); " &
            "CREATE TABLE TBL_BIBLIOTECA_DOCUMENTOS (DS_FORM VARCHAR(60), CD_REFERENCIA INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
            "CREATE TABLE TBL_MATERIAIS_FORNECEDOR (CD_MATERIAL INT, CD_FORNECEDOR INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); INSERT INTO TBL_MATERIAIS_FORNECEDOR VALUES (8, 5, 0, NULL)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Fornecedor)()
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_BIBLIOTECA_DOCUMENTOS VALUES ('" & Tela.Name & "', 5, 0, NULL)")
                    CType(GetType(frm_Fornecedor).GetProperty("btn_Excluir", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ToolStripButton).Enabled = True
                    Tela_Teste.Achar(Of Label)(Tela, "lbl_Cod").Text = "5"
                    Tela_Teste.Chamar(Tela, "Excluir")
                End Using
                Vinculados = Tela_Teste.Linhas("SELECT 'documentos ' || COUNT(*) FROM TBL_BIBLIOTECA_DOCUMENTOS UNION ALL SELECT 'materiais ' || COUNT(*) FROM TBL_MATERIAIS_FORNECEDOR")
            End Sub)
        Assert.Equal({"documentos 1", "materiais 1"}, Vinculados)
    End Sub

End Class
