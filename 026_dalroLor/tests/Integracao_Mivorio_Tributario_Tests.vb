Imports System.ComponentModel
Imports dalroLor

''' <summary>
''' The tax integration screens (Mivorio | Tributário) as a user runs them, with the main window standing without
''' its login (Tela_Teste.Principal_Sem_Login): the coupon and daily-closing exports and the inventory copy of the
''' file screen, the daily and transfer entries of the web-service screen and its customer lookup by code. Each run
''' reads tables of its own schema in the test database; a run whose SQL fails shows nothing, as the screen is not
''' open for Trata_Erros, so the "nothing found" message tells that the query ran.
''' </summary>
Public Class Integracao_Mivorio_Tributario_Tests

    Private Const Esquema As String = "integracao_mivorio_tributario_teste"

    Private Shared Sub Executar_Opcoes(Tela As Form, ParamArray Opcoes As Integer())
        Dim Lista = Achar(Of CheckedListBox)(Tela, "ckd_Opcoes")
        For Each Opcao In Opcoes
            Lista.SetItemChecked(Opcao, True)
        Next
        Achar(Of ToolStrip)(Tela, "bar_Menu").Items("btn_Executar").PerformClick()
    End Sub

    Private Shared Sub Preencher(Tela As Form)
        Achar(Of TextBox)(Tela, "txt_DtInicial").Text = "01/12/2026"
        Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "12/12/2026"
        Achar(Of TextBox)(Tela, "txt_Empresa").Text = "1"
        Achar(Of TextBox)(Tela, "txt_Filial").Text = "2"
    End Sub

    <Fact>
    Public Sub Integracao_de_cupons_e_inventario_consulta_o_periodo_e_avisa_que_nao_ha_dados()
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                ' The user's own copy of the entries is named by the user's code (7 here), which PostgreSQL can't take.
                Variaveis.Codigo_Usuario = 7
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Sql, " 7.TMP_LCTOCONTABIL", " TMP_LCTOCONTABIL"), " 7.LANCAMENTOSCONTABEIS", " LANCAMENTOSCONTABEIS"))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute("CREATE TABLE VW_NFE_SAIDA (CD_FILIAL INT, CD_EMPRESA INT, DT_EMISSAO_NF DATE, NR_DOCUMENTO_ESTOQUE INT, CD_ENTIDADE INT, MODELO_DOCTO_FISCAL VARCHAR(2), SERIE INT)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE LANCAMENTOSCONTABEIS (DATALCTO DATE, FILIAL INT, EMPRESA INT, DOCUMENTO VARCHAR(3))")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TMP_LCTOCONTABIL (DATALCTO DATE, FILIAL INT, EMPRESA INT, DOCUMENTO VARCHAR(3))")
                    Using Tela As New frm_Integracao_Mivorio_Tributario
                        Tela.CreateControl()
                        Preencher(Tela)
                        Achar(Of ComboBox)(Tela, "cmb_Agrupar_Saidas_Cupom_Fiscal").SelectedIndex = 0
                        ' Daily closings, then coupons; then the inventory.
                        Executar_Opcoes(Tela, 5, 8)
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal({"Tem Certeza que Deseja Continuar?", "Nenhum Registro Encontrado!",
                      "Tem Certeza que Deseja Continuar?", "Nenhum Registro Encontrado!",
                      "Confirma a criação do Arquivo Textos do Inventário ? ", "Não Existem dados a serem Processados na 'Outras Saídas' ..."}, Mensagens.ToArray())
    End Sub

    <Fact>
    Public Sub Integracao_web_service_consulta_lancamentos_do_periodo_e_mostra_o_cliente_do_codigo_digitado()
        Dim Cliente As String = Nothing
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute("CREATE TABLE vi_caixa_transferencia_filial (id_empresa INT, dt_lancamento DATE, nr_lancamento INT)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE vi_caixa_transferencia_filial_entradas (id_empresa INT, dt_lancamento DATE, nr_lancamento INT)")
                    ' Customer 5's name holds the digits of customer 12's code.
                    ConexaoBd.CnBanco.Execute("CREATE TABLE ENTIDADE (CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(60))")
                    ConexaoBd.CnBanco.Execute("INSERT INTO ENTIDADE VALUES (5, 'POSTO 12 DE OUTUBRO'), (12, 'MERCADO CENTRAL')")
                    Using Tela As New frm_Integracao_WS_Mivorio_Tributario
                        Tela.CreateControl()
                        Preencher(Tela)
                        ' Daily entries, then transfers.
                        Executar_Opcoes(Tela, 0)

                        Dim Entidade = Achar(Of TextBox)(Tela, "txt_Entidade")
                        Entidade.Text = "12"
                        Levantar(Entidade, "OnValidating", New CancelEventArgs)
                        Cliente = Achar(Of Label)(Tela, "lbl_Entidade").Text
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal({"Deseja Gerar os Lançamentos Contabeis de Lançamentos Diários ?", "Não há informações para serem geradas !",
                      "Deseja Exportar Lançamentos Contabeis de transferencias ?", "Não há informações para serem geradas !"}, Mensagens.ToArray())
        Assert.Equal("MERCADO CENTRAL", Cliente)
    End Sub

    <Fact>
    Public Sub Inventario_gera_um_registro_por_lancamento_do_periodo_da_filial_e_da_empresa()
        ' The user's own copy of the entries is named by the user's code (1 here), which PostgreSQL can't take.
        Dim Mensagens = Tela_Teste.Na_Filial(Esquema,
            "CREATE TABLE LANCAMENTOSCONTABEIS (DATALCTO DATE, FILIAL INT, EMPRESA INT, DOCUMENTO VARCHAR(3), POST_CD INT);" &
            "CREATE TABLE TMP_LCTOCONTABIL (DATALCTO DATE, FILIAL INT, EMPRESA INT, DOCUMENTO VARCHAR(3), POST_CD INT);" &
            "CREATE TABLE PARAMETROS_INTEGRACAO (EMPRESA INT, FILIAL INT, EXTENSAO_INVENTARIO VARCHAR(5));" &
            "CREATE TABLE Business_View_WS_Mivorio_Inventario (CodMaterial INT, Cod_Empresa INT, Cod_Filial VARCHAR(5));" &
            "INSERT INTO LANCAMENTOSCONTABEIS VALUES ('2026-12-05', 2, 1, 'NF', 7), ('2025-12-05', 2, 1, 'NF', 8), ('2026-12-05', 3, 1, 'NF', 9)",
            Function(Sql) Tela_Teste.Sem_Dialeto(Replace(Replace(Sql, " 1.TMP_LCTOCONTABIL", " TMP_LCTOCONTABIL"), " 1.LANCAMENTOSCONTABEIS", " LANCAMENTOSCONTABEIS")),
            Sub()
                Using Tela As New frm_Integracao_Mivorio_Tributario
                    Tela.CreateControl()
                    Preencher(Tela)
                    Executar_Opcoes(Tela, 8)
                End Using
            End Sub)
        ' Only the entry of the period, branch 2 and company 1 is exported (the view holds no stock for it).
        Assert.Equal({"Confirma a criação do Arquivo Textos do Inventário ? ", "Não Há Itens nesta nota. Nenhum Estoque Foi Gerado.",
                      "Fim do Processo Gerou o Arquivo Textos do Inventário ... "}, Mensagens.ToArray())
    End Sub

End Class
