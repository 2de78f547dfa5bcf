Imports System.ComponentModel
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The NFS-e import screens (invoicing, frm_Importar_NFSe, and purchase entry,
''' frm_Importar_NFSe_NotaFiscal_Entrada) as a user fills them: the import check with the management
''' account and cost centre made mandatory and filled in, the management account field after a valid
''' code is changed to one that does not exist, the city field against the branch's default city, and
''' the duplicate check of an entry already written; and the NFCom import screens (frm_Importar_NFCom and
''' frm_Importar_NFCom_NotaFiscal_Entrada): the accounting history field, the receivable title of a note, and the
''' withheld taxes of a purchase.
''' Database cases run on a schema of this test; the program writes SQL Server's dialect, and the test
''' connection takes dbo for the schema.
''' </summary>
Public Class Importar_NFCom_NFSe_Tests

    Private Const Esquema As String = "importar_nfcom_nfse_teste"

    Private Shared Function Traducao(Sql As String) As String
        Return Regex.Replace(Replace(Sql, " WITH (NOLOCK)", ""), "\bDBO\.", "", RegexOptions.IgnoreCase)
    End Function

    Private Shared Sub Abrir_Esquema()
        ConexaoBd.CnBanco = New ADODB.Connection
        ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
        Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, AddressOf Traducao)
        ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
        ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
    End Sub

    Private Shared Sub Fechar_Esquema()
        ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        ConexaoBd.CnBanco.Close()
    End Sub

    ''' <summary>
    ''' With the management account and the cost centre mandatory and both filled in, the import goes on to
    ''' its confirmation instead of being refused for fields marked as invalid.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frm_Importar_NFSe), "CodigoCliente")>
    <InlineData(GetType(frm_Importar_NFSe_NotaFiscal_Entrada), "CodigoFornecedor")>
    Public Sub Importacao_com_conta_gerencial_e_centro_de_custo_obrigatorios_preenchidos_segue_para_confirmacao(Tipo As Type, Campo_Parte As String)
        Dim Erros As New List(Of String)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Dim Icones = Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela = CType(Activator.CreateInstance(Tipo), Form)
                        Tela.CreateControl()
                        For Each Nome In {"txtCarteira", "txtNaturezaEstoque", "txtFormaPagamento", "txtServico"}
                            Tela_Teste.Achar(Of TextBox)(Tela, Nome).Text = "1"
                        Next
                        Tela_Teste.Achar(Of TextBox)(Tela, "txtContaGerencial").Text = "10"
                        Tela_Teste.Achar(Of Label)(Tela, "lblContaGerencial").Text = "VENDAS"
                        Tela_Teste.Achar(Of TextBox)(Tela, "txtCentroCusto").Text = "20"
                        Tela_Teste.Achar(Of Label)(Tela, "lblCentroCusto").Text = "COMERCIAL"
                        Tela_Teste.Definir(Tela, "_contaGerencialObrigatorio", True)
                        Tela_Teste.Definir(Tela, "_centroCustoObrigatorio", True)

                        Dim Metodo = Tipo.GetMethod("ValidarDadosParaImportacao", BindingFlags.Instance Or BindingFlags.NonPublic)
                        Dim Notas = CType(Activator.CreateInstance(Metodo.GetParameters()(0).ParameterType), IList)
                        Dim Nota = Activator.CreateInstance(Notas.GetType().GetGenericArguments()(0))
                        Nota.GetType().GetProperty(Campo_Parte).SetValue(Nota, 5)
                        Notas.Add(Nota)
                        Metodo.Invoke(Tela, {Notas})

                        Erros.Add(Icones.GetError(Tela_Teste.Achar(Of TextBox)(Tela, "txtContaGerencial")))
                        Erros.Add(Icones.GetError(Tela_Teste.Achar(Of TextBox)(Tela, "txtCentroCusto")))
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal({"", ""}, Erros.ToArray())
        Assert.Equal({"Confirma a importação da(s) 1 NFS-e selecionada(s)?"}, Mensagens.ToArray())
    End Sub

    ''' <summary>
    ''' A valid management account fills its description; changed then to a code that does not exist, the
    ''' description is emptied and the field is marked, instead of the old description passing for the new code.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frm_Importar_NFSe))>
    <InlineData(GetType(frm_Importar_NFSe_NotaFiscal_Entrada))>
    Public Sub Conta_gerencial_trocada_por_codigo_inexistente_perde_a_descricao_e_e_marcada(Tipo As Type)
        Dim Vistos As New List(Of String)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Dim Icones = Tela_Teste.Principal_Sem_Login()
                Abrir_Esquema()
                Try
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_CONTABIL_PLANO_CONTAS_GERENCIAL (CD_CONTA_GERENCIAL INT, DS_CONTA_GERENCIAL VARCHAR(40), " &
                                              "CD_CENTRO_CUSTO INT, DS_CENTRO_CUSTO VARCHAR(40), CD_EMPRESA INT, X_ATIVO INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_CONTABIL_PLANO_CONTAS_GERENCIAL VALUES (10, 'VENDAS', 20, 'COMERCIAL', 1, 1)")
                    Variaveis.Codigo_Empresa = 1

                    Using Tela = CType(Activator.CreateInstance(Tipo), Form)
                        Tela.CreateControl()
                        Dim Conta = Tela_Teste.Achar(Of TextBox)(Tela, "txtContaGerencial")
                        Dim Descricao = Tela_Teste.Achar(Of Label)(Tela, "lblContaGerencial")
                        For Each Codigo In {"10", "99"}
                            Conta.Text = Codigo
                            Tela_Teste.Levantar(Conta, "OnValidating", New CancelEventArgs)
                            Vistos.Add(Descricao.Text & "|" & Icones.GetError(Conta))
                        Next
                    End Using
                Finally
                    Fechar_Esquema()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"VENDAS|", "|Nenhum(a) Conta Gerencial encontrado(a) com este código."}, Vistos.ToArray())
    End Sub

    ''' <summary>
    ''' The city field takes another valid city than the branch's and keeps it while the defaults are reloaded;
    ''' an unknown city is marked and left as typed, without reloading the branch's city over it, and focus may
    ''' still leave the field.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frm_Importar_NFSe))>
    <InlineData(GetType(frm_Importar_NFSe_NotaFiscal_Entrada))>
    Public Sub Cidade_escolhida_fica_no_campo_e_cidade_inexistente_nao_recarrega_a_da_filial(Tipo As Type)
        Dim Vistos As New List(Of String)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Dim Icones = Tela_Teste.Principal_Sem_Login()
                Abrir_Esquema()
                Try
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_ENDERECO_CIDADES (CD_CIDADE INT, DS_CIDADE VARCHAR(40), CD_MODULO_NFSE_IMPORTACAO INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_ENDERECO_CIDADES VALUES (1, 'LONDRINA', 1), (2, 'CURITIBA', 1)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, CD_CIDADE INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_ENTIDADES VALUES (40, 1)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_FILIAL INT, CD_ENTIDADE INT, NR_REGIME_APURACAO_CUSTOS INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 40, 1)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_CONFIGURACOES_PADRAO_SISTEMA (CD_CONFIGURACAO INT, X_CONTA_GERENCIAL_OBRIGATORIA BOOLEAN, X_DESDOBRAMENTO_CUSTO_OBRIGATORIO BOOLEAN)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_CONFIGURACOES_PADRAO_SISTEMA VALUES (1, FALSE, FALSE)")
                    Variaveis.Codigo_Filial = 1

                    Using Tela = CType(Activator.CreateInstance(Tipo), Form)
                        Tela.CreateControl()
                        Dim Cidade = Tela_Teste.Achar(Of TextBox)(Tela, "txtCidade")
                        Dim Descricao = Tela_Teste.Achar(Of Label)(Tela, "lblCidade")
                        For Each Codigo In {"2", "99"}
                            Cidade.Text = Codigo
                            Dim Validacao As New CancelEventArgs
                            Tela_Teste.Levantar(Cidade, "OnValidating", Validacao)
                            Vistos.Add(Cidade.Text & "|" & Descricao.Text & "|" & Icones.GetError(Cidade) & "|" & Validacao.Cancel)
                        Next
                    End Using
                Finally
                    Fechar_Esquema()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"2|CURITIBA||False", "99||Nenhum(a) Cidade encontrado(a) com este código.|False"}, Vistos.ToArray())
    End Sub

    ''' <summary>
    ''' An NFS-e already entered as a purchase of the supplier (its number with the NFSE species, same series) is
    ''' found as a duplicate; another number of the same supplier is not.
    ''' </summary>
    <Fact>
    Public Sub Nfse_ja_lancada_como_entrada_do_fornecedor_e_apontada_como_duplicada()
        Dim Duplicadas As New List(Of Boolean)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Abrir_Esquema()
                Try
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_ENTRADA INT, CD_FORNECEDOR INT, NR_DOCUMENTO VARCHAR(20), DS_SERIE VARCHAR(5))")
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA VALUES (31, 7, '123NFSE', '1')")

                    Using Tela As New frm_Importar_NFSe_NotaFiscal_Entrada, Grade As New DataGridView
                        Tela.CreateControl()
                        Grade.Columns.Add("Documento", "Documento")
                        Grade.Columns.Add("CodigoFornecedor", "CodigoFornecedor")
                        Grade.Columns.Add("Serie", "Serie")
                        Grade.Rows.Add("123", 7, "1")
                        Grade.Rows.Add("124", 7, "1")
                        For Linha As Integer = 0 To 1
                            Duplicadas.Add(CBool(Tela_Teste.Chamar(Tela, "IsNotaDuplicadaNoBanco", Grade.Rows(Linha).Cells)))
                        Next
                    End Using
                Finally
                    Fechar_Esquema()
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({True, False}, Duplicadas.ToArray())
    End Sub

    ''' <summary>
    ''' On both NFCom import screens the user types history code 5, registered as "PAGAMENTO FORNECEDOR", and leaves
    ''' the field: the history's description is shown and the field is not marked.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frm_Importar_NFCom))>
    <InlineData(GetType(frm_Importar_NFCom_NotaFiscal_Entrada))>
    Public Sub Historico_contabil_digitado_mostra_a_descricao_do_historico(Tipo As Type)
        Dim Visto As String = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial(Esquema,
            "DROP TABLE IF EXISTS public.TBL_CONTABIL_HISTORICO; " &
            "CREATE TABLE public.TBL_CONTABIL_HISTORICO (CD_HISTORICO INT, DS_HISTORICO VARCHAR(40), X_ATIVO INT); " &
            "INSERT INTO public.TBL_CONTABIL_HISTORICO VALUES (5, 'PAGAMENTO FORNECEDOR', 1)",
            AddressOf Traducao,
            Sub()
                ' The history is read on the program's connection entry, whose search path is public.
                Try
                    Using Tela = CType(GetType(Tela_Teste).GetMethod("Desenhada").MakeGenericMethod(Tipo).Invoke(Nothing, Nothing), Form)
                        Dim Historico = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Historico")
                        Tela_Teste.Sair_Do_Campo(Historico, "5")
                        Visto = Tela_Teste.Achar(Of Label)(Tela, "lbl_Historico").Text & "|" & Tela_Teste.Erros_Principal().GetError(Historico)
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS public.TBL_CONTABIL_HISTORICO")
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal("PAGAMENTO FORNECEDOR|", Visto)
    End Sub

    ''' <summary>
    ''' Note 9 of entity 40, for 150,00, imported as an operation that receives: its receivable title's header is written
    ''' to the receivables with the entity as the client, and nothing goes to the payables.
    ''' </summary>
    <Fact>
    Public Sub Titulo_a_receber_da_nota_importada_vai_para_o_contas_a_receber()
        Dim Gravados As String() = Nothing
        Dim Colunas As String = "CD_EMPRESA INT, CD_FILIAL INT, CD_CLIENTE INT, CD_FORNECEDOR INT, CD_CARTEIRA INT, CD_FORMA_PAGAMENTO INT, CD_NOTA_EMITIDA INT, " &
                                "CD_ORIGEM_DADOS INT, CD_USUARIO INT, CD_USUARIOAT INT, DT_EMISSAO TIMESTAMP, DT_LANCAMENTO TIMESTAMP, NR_PARCELAS INT, " &
                                "DS_OBS VARCHAR(60), NR_DOCUMENTO VARCHAR(20), VL_TITULO NUMERIC(15,2), DS_ESPECIE VARCHAR(10), CD_TABELA_CONTABIL INT"
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                ' The titles are written on the program's connection entry, whose search path is public, as the screen
                ' names them (dbo. on the receivables and payables, none on the notes).
                ConexaoBd.CnBanco.Execute("CREATE SCHEMA IF NOT EXISTS dbo")
                ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS dbo.TBL_FINANCEIRO_TITULOS_ARECEBER, dbo.TBL_FINANCEIRO_TITULOS_APAGAR, public.TBL_NOTAS_EMITIDAS")
                ConexaoBd.CnBanco.Execute("CREATE TABLE dbo.TBL_FINANCEIRO_TITULOS_ARECEBER (" & Colunas & ")")
                ConexaoBd.CnBanco.Execute("CREATE TABLE dbo.TBL_FINANCEIRO_TITULOS_APAGAR (" & Colunas & ")")
                ConexaoBd.CnBanco.Execute("CREATE TABLE public.TBL_NOTAS_EMITIDAS (CD_NOTA INT, CD_EMPRESA INT, CD_FILIAL INT, CD_ENTIDADE INT, CD_CARTEIRA INT, " &
                                          "CD_FORMA_PAGAMENTO INT, DT_EMISSAO TIMESTAMP, DT_LANCAMENTO TIMESTAMP, NR_PARCELAS INT, DS_OBS VARCHAR(60), " &
                                          "NR_DOCUMENTO VARCHAR(20), VL_TOTAL NUMERIC(15,2), DS_ESPECIE VARCHAR(10), CD_TABELA_CONTABIL INT)")
                ConexaoBd.CnBanco.Execute("INSERT INTO public.TBL_NOTAS_EMITIDAS VALUES (9, 1, 1, 40, 2, 3, '2026-03-10', '2026-03-10', 1, NULL, '123', 150, 'NFCOM', NULL)")
                Try
                    Using Tela = Tela_Teste.Desenhada(Of frm_Importar_NFCom)()
                        Tela_Teste.Definir(Tela, "_repositorioBase", New Mivorio.Empresarial.Repositorio.RepositorioBase())
                        Tela_Teste.Chamar(Tela, "InserirCabecalhoTituloAReceberOutras", "9")
                    End Using
                    Gravados = Tela_Teste.Linhas("SELECT 'ARECEBER:' || CD_CLIENTE || ':' || VL_TITULO FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                                                 "UNION ALL SELECT 'APAGAR:' || CD_FORNECEDOR || ':' || VL_TITULO FROM dbo.TBL_FINANCEIRO_TITULOS_APAGAR")
                Finally
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS dbo.TBL_FINANCEIRO_TITULOS_ARECEBER, dbo.TBL_FINANCEIRO_TITULOS_APAGAR, public.TBL_NOTAS_EMITIDAS")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"ARECEBER:40:150.00"}, Gravados)
    End Sub

    ''' <summary>
    ''' Purchase 77 paid with payment form 5, which deducts withheld taxes, with the purchase configuration deducting them
    ''' too: the 30,00 of IRRF withheld are read through the payment form.
    ''' </summary>
    <Fact>
    Public Sub Retencao_da_compra_e_lida_pela_forma_de_pagamento()
        Dim Retencao As Object = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial(Esquema,
            "CREATE FUNCTION ISNULL (NUMERIC, NUMERIC) RETURNS NUMERIC LANGUAGE SQL AS 'SELECT COALESCE($1, $2)'; " &
            "CREATE TABLE TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO (CD_ENTRADA INT, VL_INSS NUMERIC(15,2), VL_ISSQN NUMERIC(15,2), VL_IRRF NUMERIC(15,2), " &
            "VL_PIS NUMERIC(15,2), VL_COFINS NUMERIC(15,2), VL_CSLL NUMERIC(15,2)); " &
            "INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO VALUES (77, NULL, NULL, 30, NULL, NULL, NULL); " &
            "DROP TABLE IF EXISTS public.TBL_FINANCEIRO_FORMAS_PAGAMENTO; " &
            "CREATE TABLE public.TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO INT, DS_FORMA_PAGAMENTO VARCHAR(40), CD_TABELA_CONTABIL INT, " &
            "NR_FORMA_PAGAMENTO_NFE INT, CD_TIPO_PAGAMENTO INT, NR_METODO_TITULOS_VENCIDO_FIM_SEMANA INT, X_DETALHAR_PARCELAS_XML_NFE BOOLEAN, X_ENTRADA_VALOR BOOLEAN, " &
            "VL_MINIMO_PARCELA NUMERIC(15,2), X_INTEGRACAO_PEDIDO_WEB BOOLEAN, X_ATIVO BOOLEAN, CD_CARTEIRA INT, DT_ATUALIZACAO TIMESTAMP, NR_METODO_INDICE_VENDA INT, " &
            "PR_INDICE_VENDA NUMERIC(15,2), X_VERIFICA_PARCELAS BOOLEAN, X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA BOOLEAN, PR_ADMINISTRADORA_TEF NUMERIC(15,2), " &
            "X_DESCONTA_RETENCAO_PARCELAS BOOLEAN, X_DESCONTA_RETENCOES_PRIMEIRA_PARCELA BOOLEAN); " &
            "INSERT INTO public.TBL_FINANCEIRO_FORMAS_PAGAMENTO VALUES (5, 'A VISTA', NULL, 1, 0, 0, FALSE, FALSE, 0, FALSE, TRUE, NULL, NULL, 0, 0, FALSE, FALSE, 0, TRUE, FALSE)",
            AddressOf Traducao,
            Sub()
                ' The payment form is read on the program's connection entry, whose search path is public.
                Try
                    Using Tela = Tela_Teste.Desenhada(Of frm_Importar_NFCom)()
                        Tela_Teste.Definir(Tela, "_repositorioBase", New Mivorio.Empresarial.Repositorio.RepositorioBase())
                        Tela_Teste.Definir(Tela, "_configuracoesCompras", New Mivorio.Empresarial.Entities.Compras.ConfiguracoesCompras With {.DescontarRetidoConformeConfiguracaoFormaPagamento = True})
                        Retencao = Tela_Teste.Chamar(Tela, "ObterValorRetencaoParaParcela", 77, 5)
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS public.TBL_FINANCEIRO_FORMAS_PAGAMENTO")
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal(30D, CDec(Retencao))
    End Sub

End Class
