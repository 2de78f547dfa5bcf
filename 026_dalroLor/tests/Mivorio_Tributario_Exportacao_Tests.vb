Imports System.IO
Imports System.Reflection
Imports dalroLor

''' <summary>
''' The exports of the tax integration (Mivorio_Tributario) as a screen runs them for one entry, against a schema of
''' this test in the PostgreSQL test database. Each export writes its XML to a file in the program's folder, reads it
''' back and sends it to the web service, which the test has none of: what the export wrote is read from that file.
''' </summary>
Public Class Mivorio_Tributario_Exportacao_Tests

    ''' <summary>The program's folder (My.Application.Info.DirectoryPath), where the exports write their files.</summary>
    Private Shared Function Pasta() As String
        Dim Projeto = GetType(frm_Principal).Assembly.GetType("dalroLor.My.MyProject")
        Dim Aplicacao = Projeto.GetProperty("Application", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
        Dim Info = Aplicacao.GetType().GetProperty("Info").GetValue(Aplicacao)
        Return CStr(Info.GetType().GetProperty("DirectoryPath").GetValue(Info))
    End Function

    ''' <summary>SQL Server's dialect for PostgreSQL (Tela_Teste.Sem_Dialeto), without the " (NoLock)" hint too.</summary>
    Private Shared Function Traducao(Sql As String) As String
        Return Replace(Tela_Teste.Sem_Dialeto(Sql), " (NoLock)", "")
    End Function

    Private Const Empresa_Sem_Secoes As String =
        "CREATE TABLE CADEMP (CD_EMPRESA INT, X_Nota BOOLEAN, X_Nota_Referenciada BOOLEAN, X_Lancamento BOOLEAN, X_Cobranca BOOLEAN, X_Itens_Nf BOOLEAN, X_Pis_Cofins BOOLEAN, X_GNRE BOOLEAN, X_Impostos BOOLEAN);" &
        "CREATE TABLE LANCAMENTO_FISCAL_SAIDA (Cd_Lancamento INT);"

    ''' <summary>
    ''' The sales entry 10 is exported with its billing (Importa_Cobrancas), invoice 10 in three installments: the
    ''' installments are sent numbered "10-1", "10-2" and "10-3".
    ''' </summary>
    <Fact>
    Public Sub Faturamento_numera_as_duplicatas_da_cobranca_em_sequencia()
        Dim Texto As String = Nothing
        Tela_Teste.Na_Filial("faturamento_duplicatas",
            "CREATE TABLE Empresa (Codigo INT, Importa_Lancamento_Fiscal_Saida BOOLEAN, Importa_Parceiro_Endereco BOOLEAN, Importa_Faturas BOOLEAN, Importa_Cobrancas BOOLEAN," &
            " Importa_Itens_NFe BOOLEAN, Importa_Servicos BOOLEAN, Importa_Complementos BOOLEAN, Importa_Codigo_Barras BOOLEAN, Importa_Transportadora BOOLEAN);" &
            "INSERT INTO Empresa VALUES (1, FALSE, FALSE, FALSE, TRUE, FALSE, FALSE, FALSE, FALSE, FALSE);" &
            "CREATE TABLE LancamentoSaida (Cd_Lancamento INT);" &
            "CREATE TABLE LancamentoSaida_Parcelas (Cd_Lancamento INT);" &
            "CREATE TABLE LancamentoSaida_Cobrancas (Cd_Lancamento INT, Numero_Fatura_Cobranca VARCHAR(10), Vl_Fatura_Cobranca NUMERIC(12,2), Numero_Cobranca VARCHAR(10)," &
            " Data_Vencimento DATE, Valor_Duplicata NUMERIC(12,2));" &
            "INSERT INTO LancamentoSaida_Cobrancas VALUES (10, '10', 300, '10', '2026-12-10', 100), (10, '10', 300, '10', '2027-01-10', 100), (10, '10', 300, '10', '2027-02-10', 100)",
            AddressOf Traducao,
            Sub()
                Call New Mivorio_Tributario().LctoFisSai_Faturamento(10, False)
                Texto = File.ReadAllText(Path.Combine(Pasta(), "Lancamento_Fiscal_Saidas.xml"))
            End Sub)
        Assert.Equal({"10-1", "10-2", "10-3"}, Text.RegularExpressions.Regex.Matches(Texto, "<Duplicata><Numero>([^<]*)</Numero>").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value).ToArray())
    End Sub

    ''' <summary>
    ''' The sales entry 10 is exported with its items (Importa_Itens_NFe), one item of 50.00 sold for 45.00 under a
    ''' discount adjustment (Tipo_Ajuste 2): the item is sent with its discount of 5.00.
    ''' </summary>
    <Fact>
    Public Sub Faturamento_envia_o_desconto_do_item_vendido_abaixo_do_valor()
        Dim Texto As String = Nothing
        Tela_Teste.Na_Filial("faturamento_desconto",
            "CREATE TABLE Empresa (Codigo INT, Importa_Lancamento_Fiscal_Saida BOOLEAN, Importa_Parceiro_Endereco BOOLEAN, Importa_Faturas BOOLEAN, Importa_Cobrancas BOOLEAN," &
            " Importa_Itens_NFe BOOLEAN, Importa_Servicos BOOLEAN, Importa_Complementos BOOLEAN, Importa_Codigo_Barras BOOLEAN, Importa_Transportadora BOOLEAN);" &
            "INSERT INTO Empresa VALUES (1, FALSE, FALSE, FALSE, FALSE, TRUE, FALSE, FALSE, FALSE, FALSE);" &
            "CREATE TABLE LancamentoSaida (Cd_Lancamento INT, Numero VARCHAR(10), Tipo_Nota INT, Valor_Total NUMERIC(12,2), Valor_Desconto NUMERIC(12,2), Vl_Frete NUMERIC(12,2)," &
            " Data_Documento DATE, Situacao VARCHAR(1), Cd_Estabelecimento VARCHAR(5), Cd_Destino VARCHAR(5), Serie_Nota VARCHAR(3), Especie VARCHAR(5), Cd_Vendedor VARCHAR(5)," &
            " Cd_Operacao VARCHAR(5), Cd_Cidade VARCHAR(7), Alterado VARCHAR(1), Cd_Nota_Referencia VARCHAR(5), Chave_Nota_Referencia VARCHAR(44), Chave_NFe VARCHAR(44)," &
            " Vl_Seguro VARCHAR(5), Vl_Outras_Despesas_Nota VARCHAR(5), Vl_IPI VARCHAR(5), Vl_ICMS VARCHAR(5), Vl_ICMS_ST VARCHAR(5), Observacao VARCHAR(20), Msg_Nota_Fiscal VARCHAR(20)," &
            " Tipo_Frete VARCHAR(1), Forma_Pagamento VARCHAR(1), Cd_Transportador VARCHAR(5));" &
            "INSERT INTO LancamentoSaida VALUES (10, '345', 1, 45, 0, 0, '2026-12-01', 'A', '1', '1', '1', 'NFE', '1', '5102', '4106902', 'N', '', '', '', '0', '0', '0', '0', '0', NULL, NULL, '0', '0', '');" &
            "CREATE TABLE LancamentoSaida_Parcelas (Cd_Lancamento INT);" &
            "CREATE TABLE LancamentoSaida_Item (Cd_Lancamento INT, Sequencia INT, Valor_Original NUMERIC(12,2), Valor_Liquido NUMERIC(12,2), Tipo_Ajuste INT, Valor_Desconto NUMERIC(12,2)," &
            " Vl_IPI NUMERIC(12,2), Cd_Estabelecimento VARCHAR(5), Cd_Emitente VARCHAR(5), Numero_Nota VARCHAR(10), Forma_Pagamento INT, Numero_Parcela VARCHAR(3), Numero_Duplicata VARCHAR(3)," &
            " Cd_CFOP VARCHAR(5), Valor_Fatura VARCHAR(10), Qtde NUMERIC(12,4), Vl_Unitario NUMERIC(12,4), Vl_Base NUMERIC(12,2), Vl_Juros NUMERIC(12,2), Vl_Despesas NUMERIC(12,2)," &
            " Vl_Frete NUMERIC(12,2), Aliquota_ICMS NUMERIC(12,2), Aliquota_IPI NUMERIC(12,2), Vl_Base_IPI NUMERIC(12,2), Vl_Seguro NUMERIC(12,2), Vl_ICMS NUMERIC(12,2)," &
            " Vl_ICMS_ST NUMERIC(12,2), Cd_ST_ICMS VARCHAR(3), Cd_ST_IPI VARCHAR(3), X_Bonificacao BOOLEAN);" &
            "INSERT INTO LancamentoSaida_Item VALUES (10, 1, 50, 45, 2, 0, 0, '1', '1', '345', 0, '1', '1', '5102', '45', 1, 50, 45, 0, 0, 0, 0, 0, 0, 0, 0, 0, '000', '50', FALSE)",
            AddressOf Traducao,
            Sub()
                Call New Mivorio_Tributario().LctoFisSai_Faturamento(10, False)
                Texto = File.ReadAllText(Path.Combine(Pasta(), "Lancamento_Fiscal_Saidas.xml"))
            End Sub)
        Assert.Matches("<Valor_Acrescimo_Item>0</Valor_Acrescimo_Item><Valor_Desconto_Item>5(\.0+)?</Valor_Desconto_Item>", Texto)
    End Sub

    ''' <summary>
    ''' The user exports an outgoing invoice while the company has no CADEMP row, is told so, and exports again: the
    ''' second export runs too and tells the same, as the first one released its file.
    ''' </summary>
    <Fact>
    Public Sub Outras_saidas_sem_dados_da_empresa_deixam_a_proxima_exportacao_abrir_o_arquivo()
        Dim Mensagens = Tela_Teste.Na_Filial("vendas_sem_empresa", Empresa_Sem_Secoes, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Dim Exportacao As New Mivorio_Tributario
                Exportacao.LctoFisSai_Outras_Notas_Saidas(10, True)
                Exportacao.LctoFisSai_Outras_Notas_Saidas(10, True)
            End Sub)
        Assert.Equal({"Data de Contabilidade não encontrada!", "Data de Contabilidade não encontrada!"}, Mensagens.ToArray())
    End Sub

    ''' <summary>
    ''' The company exports the invoice data (X_Nota): the invoice 10 of the entry is written to the file the export
    ''' sends, with its entry code and number.
    ''' </summary>
    <Fact>
    Public Sub Outras_saidas_com_dados_da_nota_gravam_a_nota_no_arquivo()
        Dim Texto As String = Nothing
        Tela_Teste.Na_Filial("vendas_nota", Empresa_Sem_Secoes &
            "INSERT INTO CADEMP VALUES (1, TRUE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE);" &
            "CREATE TABLE NFISCAL (Cd_Lancamento INT, Nr_Nota_Fiscal INT, Nr_Sequencia INT, Cd_Modelo_Nota VARCHAR(2), Nr_Documento INT, NM_Empresa VARCHAR(40)," &
            " Data_Emissao VARCHAR(10), Cd_Operacao_Fiscal VARCHAR(5), Es_Nota_Fiscal VARCHAR(1), X_Nr_Finalidade_NfE INT, Dt_Contabilidade VARCHAR(10), X_ECF VARCHAR(5)," &
            " Tp_Documento INT, X_Cupom BOOLEAN, Cd_Documento_Importacao VARCHAR(10), DT_Declaracao_Importacao VARCHAR(10), Aliquota_Diferimento_Icms INT, X_Observacao VARCHAR(20));" &
            "INSERT INTO NFISCAL VALUES (10, 345, 1, '55', 345, NULL, '2026-12-01', '5.102', 'S', NULL, '2026-12-01', '', NULL, FALSE, NULL, NULL, NULL, '')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Call New Mivorio_Tributario().LctoFisSai_Outras_Notas_Saidas(10, False)
                Texto = File.ReadAllText(Path.Combine(Pasta(), "Xml_Entrada.xml"))
            End Sub)
        Assert.Contains("<Cd_Lancamento>10</Cd_Lancamento><Nr_Nota_Fiscal>345</Nr_Nota_Fiscal>", Texto)
    End Sub

    ''' <summary>
    ''' The company exports referenced notes (X_Nota_Referenciada) and the invoice refers to none, as most do: the file
    ''' the export sends carries no referenced note, and the export goes on to the later sections.
    ''' </summary>
    <Fact>
    Public Sub Outras_saidas_sem_nota_referenciada_nao_gravam_nota_referenciada()
        Dim Texto As String = Nothing
        Tela_Teste.Na_Filial("vendas_referenciada", Empresa_Sem_Secoes &
            "INSERT INTO CADEMP VALUES (1, FALSE, TRUE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE);" &
            "CREATE TABLE NFISCAL_REFERENCIADA (Cd_Lancamento INT, Chave_Nfe_Referenciada VARCHAR(44), Cd_Lancamento_Referenciado INT)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Call New Mivorio_Tributario().LctoFisSai_Outras_Notas_Saidas(10, False)
                Texto = File.ReadAllText(Path.Combine(Pasta(), "Xml_Entrada.xml"))
            End Sub)
        Assert.DoesNotContain("Nota_Referenciada", Texto)
    End Sub

    ''' <summary>
    ''' The inventory export of material 7 for company 1, branch 1, which the inventory view holds: the material's stock
    ''' is written to the file the export sends, and no "no items" message is shown.
    ''' </summary>
    <Fact>
    Public Sub Inventario_da_empresa_e_filial_grava_o_estoque_do_material()
        Dim Texto As String = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("inventario",
            "CREATE TABLE Business_View_WS_Mivorio_Inventario (CodMaterial INT, Cod_Empresa INT, Cod_Filial VARCHAR(5), QtdEstoque NUMERIC(12,2), Vlr_Contabil NUMERIC(12,2));" &
            "INSERT INTO Business_View_WS_Mivorio_Inventario VALUES (7, 1, '1', 12.5, 30)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Call New Mivorio_Tributario().Inventario(7, "1", "1", "01", False)
                Texto = File.ReadAllText(Path.Combine(Pasta(), "Temp_XML.xml"))
            End Sub)
        Assert.DoesNotContain("Não Há Itens nesta nota. Nenhum Estoque Foi Gerado.", Mensagens)
        Assert.Contains("<Cod_Item>7</Cod_Item>", Texto)
    End Sub

    ''' <summary>
    ''' The transfer entries of daily entry 5 are exported, one with a foreign-currency value of 1.5: the file sends it
    ''' as "1,50", with its decimals.
    ''' </summary>
    <Fact>
    Public Sub Transferencias_gravam_o_valor_em_moeda_estrangeira_com_decimais()
        Dim Texto As String = Nothing
        Directory.CreateDirectory(Path.Combine(Pasta(), "arqxml"))
        Tela_Teste.Na_Filial("exportacao_transferencias",
            "CREATE TABLE CTA_LANCAMENTO_DIARIO_XML (Cd_Lancamento_Diario INT, St_Erro VARCHAR(20), Ds_Complemento VARCHAR(40), Dt_Lancamento VARCHAR(10), Cd_Plano_Conta INT," &
            " Cd_Documento VARCHAR(10), Cd_Conta_Debito INT, Cd_Conta_Credito INT, Vl_Lancamento NUMERIC(12,2), Cd_Centro_Custo INT, Vl_Moeda_Estrangeira NUMERIC(12,2));" &
            "INSERT INTO CTA_LANCAMENTO_DIARIO_XML VALUES (5, 'N', 'TRANSFERENCIA', '2026-12-01', 1, NULL, 10, 20, 100, 3, 1.5)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Call New Mivorio_Tributario().LctoCtb_Lancamentos_Diarios_Transferencias(5, False)
                Texto = File.ReadAllText(Path.Combine(Pasta(), "arqxml", "FatoFinanceiro.xml"))
            End Sub)
        Assert.Contains("<Estrangeiro>1,50</Estrangeiro>", Texto)
    End Sub

    ''' <summary>
    ''' The accounting entries of bank entry 5 are exported: a debit (type 2), then an entry of type 1. Each entry is
    ''' sent with its own type, and the type-1 entry with no history of the debit before it.
    ''' </summary>
    <Fact>
    Public Sub Lancamentos_diarios_gravam_o_tipo_e_o_historico_de_cada_lancamento()
        Dim Texto As String = Nothing
        Tela_Teste.Na_Filial("lancamentos_diarios",
            "CREATE TABLE lcto_ctb (codigo_lancamento_lctobanco INT, Tipo_Lancamento INT, Historico VARCHAR(40), Data_Lancamento VARCHAR(10), Grupo_Movimento INT, Complemento VARCHAR(10)," &
            " Conta_Debito INT, Conta_Credito INT, Numero_Nota INT, Complemento_Historico VARCHAR(40), Valor_Lancamento NUMERIC(12,2));" &
            "INSERT INTO lcto_ctb VALUES (5, 2, 'TARIFA', '2026-12-01', 8, '', 10, 20, 1, '', 10), (5, 1, 'AJUSTE', '2026-12-01', 8, '', 10, 20, 2, '', 20)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Call New Mivorio_Tributario().LctoCtb_Lancamentos_Diarios(5, False)
                Texto = File.ReadAllText(Path.Combine(Pasta(), "xml_lcto"))
            End Sub)
        Assert.Single(Text.RegularExpressions.Regex.Matches(Texto, "TARIFA"))
        Assert.Contains("<Tipo_Lancamento>2</Tipo_Lancamento>", Texto)
        Assert.Contains("<Tipo_Lancamento>1</Tipo_Lancamento>", Texto)
    End Sub

    ''' <summary>
    ''' Customer 3, whose accounting link is account 11201 (reduced code 112), is exported: the account of the link
    ''' is found and its reduced code sent.
    ''' </summary>
    <Fact>
    Public Sub Conta_contabil_do_cliente_e_achada_pelo_codigo_da_conta()
        Dim Texto As String = Nothing
        Tela_Teste.Na_Filial("pessoa_conta",
            "CREATE TABLE clientes_fornecedores (codigo INT, nome VARCHAR(40));" &
            "INSERT INTO clientes_fornecedores VALUES (3, 'MERCADO CENTRAL');" &
            "CREATE TABLE assoc_clientes (codigo_cliente INT, cod_contacontabil_plano_contas INT);" &
            "INSERT INTO assoc_clientes VALUES (3, 11201);" &
            "CREATE TABLE parametro_estoque (Codigo_Empresa INT, Usar_Alias_Plano_Contas BOOLEAN);" &
            "INSERT INTO parametro_estoque VALUES (1, FALSE);" &
            "CREATE TABLE plano_contas (Codigo_Conta VARCHAR(20), Codigo_Reduzido INT, codigo_empresa INT);" &
            "INSERT INTO plano_contas VALUES ('11201', 112, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Call New Mivorio_Tributario().Pessoa_Conta_Ctb(3, True, False)
                Texto = File.ReadAllText(Path.Combine(Pasta(), "Xml_CtaCtb"))
            End Sub)
        Assert.Contains("<Cod_Conta_Contabil>112</Cod_Conta_Contabil>", Texto)
    End Sub

End Class
