Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports dalroLor

''' <summary>
''' Material screens as a user drives them: the aggregates of a material (renumbering the
''' items) and the label screen (its code range, the order look-up, the collector import and the labels of
''' an entry invoice), against a schema of this test in the PostgreSQL test database
''' (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box is answered by
''' closing it, which is neither "Yes" nor "No".
''' </summary>
Public Class Materiais_Etiquetas_Agrotoxicos_Tests

    Private Const Esquema As String = "materiais_etiquetas_agrotoxicos_teste"

    ''' <summary>Runs Acao on the test's own schema, made of the tables Tabelas creates, and drops it afterwards.</summary>
    Private Shared Sub No_Banco(Tabelas As String, Acao As Action)
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute(Tabelas)
                    Variaveis.Codigo_Usuario = 1
                    Acao()
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
    End Sub

    Private Shared Sub Chamar(Tela As Form, Rotina As String, ParamArray Argumentos As Object())
        Tela.GetType().GetMethod(Rotina, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Sub

    ''' <summary>
    ''' Items 3 and 1 of material 10 are left after item 2 was removed, stored in that order. Renumbering
    ''' gives 1 and 2; read in stored order, item 3 became 1 first and both rows then ended as 2.
    ''' </summary>
    <Fact>
    Public Sub Renumeracao_de_agregados_guardados_fora_de_ordem_nao_repete_item()
        Dim Itens As New List(Of String)
        No_Banco("CREATE TABLE TBL_MATERIAIS_AGREGADOS (CD_MATERIAL INT, CD_ITEM INT, CD_MATERIAL_AGREGADO INT); " &
                 "INSERT INTO TBL_MATERIAIS_AGREGADOS VALUES (10, 3, 30), (10, 1, 20)",
            Sub()
                Using Tela As New frm_Materiais_Agregados
                    Achar(Of TextBox)(Tela, "ed_Material").Text = "10"
                    Chamar(Tela, "Atualiza_Item")
                End Using
                Itens = Tela_Teste.Linhas("SELECT CD_MATERIAL_AGREGADO || ':' || CD_ITEM FROM TBL_MATERIAIS_AGREGADOS ORDER BY CD_MATERIAL_AGREGADO").ToList()
            End Sub)
        Assert.Equal({"20:1", "30:2"}, Itens.ToArray())
    End Sub

    ''' <summary>
    ''' The same for the crops of an agrochemical: crops 3 and 1 of material 10, stored in that order, become
    ''' items 1 and 2.
    ''' </summary>
    <Fact>
    Public Sub Renumeracao_de_culturas_guardadas_fora_de_ordem_nao_repete_item()
        Dim Itens As New List(Of String)
        No_Banco("CREATE TABLE TBL_MATERIAIS_AGROTOXICOS_CULTURAS (CD_MATERIAL INT, CD_ITEM INT, DS_CULTURA VARCHAR(20)); " &
                 "INSERT INTO TBL_MATERIAIS_AGROTOXICOS_CULTURAS VALUES (10, 3, 'SOJA'), (10, 1, 'MILHO')",
            Sub()
                Using Tela As New frm_Materiais_Agrotoxicos_Cultura
                    Achar(Of TextBox)(Tela, "ed_Material").Text = "10"
                    Chamar(Tela, "Atualiza_Item")
                End Using
                Itens = Tela_Teste.Linhas("SELECT DS_CULTURA || ':' || CD_ITEM FROM TBL_MATERIAIS_AGROTOXICOS_CULTURAS ORDER BY DS_CULTURA").ToList()
            End Sub)
        Assert.Equal({"MILHO:1", "SOJA:2"}, Itens.ToArray())
    End Sub

    ''' <summary>
    ''' The user types 10 as the first product code and 20 as the last one. Leaving the last box keeps 20;
    ''' it used to be overwritten with 10.
    ''' </summary>
    <Fact>
    Public Sub Codigo_final_digitado_fica_na_faixa_de_produtos()
        Dim Final As String = ""
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela As New frm_Materiais_Etiquetas
                        Achar(Of TextBox)(Tela, "txt_CodProduto_Inicial").Text = "10"
                        ' Entering the last box keeps its text (empty) as the one to compare with.
                        Variaveis.txt_DescCampo = ""
                        Dim Caixa = Achar(Of TextBox)(Tela, "txt_CodProduto_Final")
                        Caixa.Text = "20"
                        Levantar(Caixa, "OnValidating", New CancelEventArgs())
                        Final = Caixa.Text
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal("20", Final)
    End Sub

    Private Const Etiquetas As String = "CREATE TABLE TMP_MATERIAIS_ETIQUETAS (CD_ID SERIAL, CD_NF_ENTRADA INT, CD_MATERIAL INT, CD_USUARIO INT, CD_ITEM INT, CD_LOTE INT, " &
                                        "DS_LOTE VARCHAR(30), CD_CODBARRA VARCHAR(20), CD_IDENTIFICACAO VARCHAR(20), CD_INTELIGENTE VARCHAR(20), CD_UNIDADE INT, DS_UNIDADE VARCHAR(5), " &
                                        "DS_MATERIAL VARCHAR(60), DS_LOCALIZACAO_ESTOQUE VARCHAR(20), DS_LOCALIZACAO_ESTOQUE_CADASTRO VARCHAR(20), DS_GRUPO VARCHAR(20), DS_SUBGRUPO VARCHAR(20), " &
                                        "X_IMPRIMIR INT, VL_VENDA NUMERIC, NR_QUANTIDADE NUMERIC, DS_CODBARRA VARCHAR(40)); " &
                                        "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, CD_CODBARRA VARCHAR(20), CD_IDENTIFICACAO VARCHAR(20), CD_INTELIGENTE VARCHAR(20), CD_UNIDADE INT, " &
                                        "DS_ABREVIATURA VARCHAR(5), DS_MATERIAL VARCHAR(60), DS_LOCALIZACAO_ESTOQUE VARCHAR(20), DS_LOCALIZACAO_ESTOQUE_CADASTRO VARCHAR(20), " &
                                        "DS_GRUPO VARCHAR(20), DS_SUBGRUPO VARCHAR(20), VL_VENDA NUMERIC, DS_CODBARRA VARCHAR(40)); " &
                                        "INSERT INTO SEL_MATERIAIS (CD_MATERIAL, CD_CODBARRA, CD_UNIDADE, DS_ABREVIATURA, DS_MATERIAL, VL_VENDA) VALUES (5, '789', 1, 'UN', 'PARAFUSO', 2)"

    ''' <summary>
    ''' User 2 has 5 labels of barcode 789 in the shared label table. User 1 imports a collector file with 3
    ''' of the same barcode: user 1 gets a row of 3 and user 2 keeps its 5; user 2's row used to be raised to
    ''' 8 and handed to user 1.
    ''' </summary>
    <Fact>
    Public Sub Importacao_do_coletor_nao_mexe_nas_etiquetas_de_outro_usuario()
        Dim Linhas As New List(Of String)
        Dim Arquivo As String = Path.Combine(Path.GetTempPath(), "etiquetas_coletor.txt")
        File.WriteAllText(Arquivo, "789,3" & vbCrLf)
        Try
            No_Banco(Etiquetas & "; INSERT INTO TMP_MATERIAIS_ETIQUETAS (CD_MATERIAL, CD_USUARIO, CD_CODBARRA, NR_QUANTIDADE) VALUES (5, 2, '789', 5)",
                Sub()
                    Using Tela As New frm_Materiais_Etiquetas
                        Chamar(Tela, "Importar_Produtos_Coletor", Arquivo)
                    End Using
                    Linhas = Tela_Teste.Linhas("SELECT CD_USUARIO || ':' || CAST(NR_QUANTIDADE AS INT) FROM TMP_MATERIAIS_ETIQUETAS ORDER BY CD_USUARIO").ToList()
                End Sub)
        Finally
            File.Delete(Arquivo)
        End Try
        Assert.Equal({"1:3", "2:5"}, Linhas.ToArray())
    End Sub

    ''' <summary>
    ''' Entry invoice 7 holds product 5 with no lot. Its label row keeps the lot description empty (NULL); it
    ''' used to hold the text "NULL", which the label printed.
    ''' </summary>
    <Fact>
    Public Sub Etiqueta_de_nota_de_entrada_sem_lote_fica_sem_descricao_de_lote()
        Dim Lotes As New List(Of String)
        No_Banco(Etiquetas & "; CREATE TABLE SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_MATERIAL INT, DS_MATERIAL VARCHAR(60), CD_ITEM INT, CD_LOTE INT, DS_LOTE VARCHAR(30), " &
                             "NR_QUANTIDADE NUMERIC, NR_QUANTIDADE_CONVERTIDA NUMERIC, CD_ENTRADA INT); " &
                             "INSERT INTO SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS VALUES (5, 'PARAFUSO', 1, NULL, NULL, 2, 0, 7)",
            Sub()
                Using Tela As New frm_Materiais_Etiquetas
                    Achar(Of TextBox)(Tela, "txt_NFEntrada").Text = "7"
                    Chamar(Tela, "Get_NFEntrada")
                End Using
                Lotes = Tela_Teste.Linhas("SELECT COALESCE(DS_LOTE, '(nulo)') FROM TMP_MATERIAIS_ETIQUETAS WHERE CD_NF_ENTRADA = 7").ToList()
            End Sub)
        Assert.Equal({"(nulo)"}, Lotes.ToArray())
    End Sub

    ''' <summary>
    ''' The user types order 7 (its CD_PEDIDO, the code the order search fills in and the order's items are
    ''' read by). The look-up accepts it and the box keeps 7.
    ''' </summary>
    <Fact>
    Public Sub Pedido_digitado_pelo_codigo_e_aceito_e_mantido()
        Dim Validacao As New CancelEventArgs()
        Dim Pedido As String = ""
        No_Banco("CREATE TABLE SEL_PEDIDOS (CD_PEDIDO INT, CD_LANCAMENTO INT, DT_EMISSAO TIMESTAMP, DS_CLIENTE VARCHAR(60)); " &
                 "INSERT INTO SEL_PEDIDOS VALUES (7, 70, '2026-01-05', 'CLIENTE UM')",
            Sub()
                Using Tela As New frm_Materiais_Etiquetas
                    Variaveis.txt_DescCampo = ""
                    Dim Caixa = Achar(Of TextBox)(Tela, "txt_Pedido")
                    Caixa.Text = "7"
                    Levantar(Caixa, "OnValidating", Validacao)
                    Pedido = Caixa.Text
                End Using
            End Sub)
        Assert.False(Validacao.Cancel)
        Assert.Equal("7", Pedido)
    End Sub

End Class
