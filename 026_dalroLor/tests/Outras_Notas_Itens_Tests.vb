Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The screens of an other note's item: its additional data (frm_Outras_Notas_Itens_Dados_Adicionais) as they load,
''' and its import additions (frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao) as one is deleted, against a schema
''' of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK), ISNULL, TOP 1,
''' GETDATE(); the tax and total procedures are run as no-ops). Each message box is answered by closing it, which is
''' no "No".
''' </summary>
Public Class Outras_Notas_Itens_Tests

    Private Shared Function Traduzir(Sql As String) As String
        Sql = Replace(Tela_Teste.Sem_Dialeto(Sql), "ISNULL(", "COALESCE(", Compare:=CompareMethod.Text)
        Sql = Replace(Replace(Sql, "GETDATE()", "NOW()"), "SELECT TOP 1 ", "SELECT ")
        Return Regex.Replace(Sql, "^SP_\w+ .*$", "SELECT 1")
    End Function

    Private Shared Function Com_Banco(Esquema As String, Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traduzir,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Acao()
            End Sub)
    End Function

    ''' <summary>Makes Tela the program's default instance of its screen (My.Forms), as the item screens read it.</summary>
    Private Shared Sub Definir_Tela(Nome As String, Tela As Form)
        Dim Forms = Tela_Teste.Formularios()
        Forms.GetType().GetField("m_" & Nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Forms, Tela)
    End Sub

    Private Shared Sub Chamar(Tela As Form, Metodo As String)
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Sub

    ''' <summary>
    ''' Item 5 of a note stores order item number 3, while its supplier's product code is ABC-9: the item's additional
    ''' data show the stored 3, which a save writes back.
    ''' </summary>
    <Fact>
    Public Sub Dados_adicionais_mostram_o_item_da_ordem_de_compra_gravado()
        Dim Item_OC As String = Nothing
        Com_Banco("dados_adicionais_1",
            "CREATE TABLE SEL_NOTAS_EMITIDAS_ITENS (CD_ID INT, DS_PEDIDO_COMPRA_NFE VARCHAR(20), DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, " &
            "NR_ITEM_ORDEM_COMPRA INT, DS_LOGIN VARCHAR(20), DS_LOGINAT VARCHAR(20)); " &
            "INSERT INTO SEL_NOTAS_EMITIDAS_ITENS VALUES (5, 'PC-88', NULL, NULL, 3, NULL, NULL); " &
            "CREATE TABLE TBL_MATERIAIS_FORNECEDOR (CD_MATERIAL INT, CD_FORNECEDOR INT, CD_MATERIAL_FORNECEDOR VARCHAR(20), X_UTILIZA_CODIGO_PRODUTO INT, DT_CADASTRO TIMESTAMP); " &
            "INSERT INTO TBL_MATERIAIS_FORNECEDOR VALUES (7, 10, 'ABC-9', 1, NOW())",
            Sub()
                Dim Item = Tela_Teste.Desenhada(Of frm_Outras_Notas_Itens)()
                Definir_Tela("frm_Outras_Notas_Itens", Item)
                Try
                    Achar(Of TextBox)(Item, "ed_Entidade").Text = "10"
                    Achar(Of TextBox)(Item, "txt_Produto").Text = "7"
                    Using Tela = Tela_Teste.Desenhada(Of frm_Outras_Notas_Itens_Dados_Adicionais)()
                        Dim Registro As New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient}
                        GetType(frm_Outras_Notas_Itens_Dados_Adicionais).GetField("Tb_DadosAdicionais", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, Registro)
                        Variaveis.Codigo_Pesquisado = 5
                        Chamar(Tela, "Localizar")
                        Item_OC = Achar(Of TextBox)(Tela, "txt_Cod_Item_OC").Text
                        If Registro.State = 1 Then Registro.Close()
                    End Using
                Finally
                    Definir_Tela("frm_Outras_Notas_Itens", Nothing)
                    Item.Dispose()
                End Try
            End Sub)
        Assert.Equal("3", Item_OC)
    End Sub

    ''' <summary>
    ''' Item 1 of note 20 has additions 1 and 2, and item 1 of note 21 has an addition 1 too: deleting addition 1 of
    ''' note 20 leaves note 21's addition, and note 20's addition 2 becomes 1.
    ''' </summary>
    <Fact>
    Public Sub Excluir_adicao_nao_apaga_as_adicoes_de_outra_nota()
        Dim Adicoes As String() = Nothing
        Com_Banco("adicao_1",
            "CREATE TABLE TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES (CD_ID SERIAL, CD_NOTA INT, CD_ITEM_NF INT, CD_ITEM INT, " &
            "CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
            "INSERT INTO TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES (CD_NOTA, CD_ITEM_NF, CD_ITEM) VALUES (20, 1, 1), (20, 1, 2), (21, 1, 1); " &
            "CREATE TABLE TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA INT, VL_BASE_ICMS NUMERIC)",
            Sub()
                Dim Nota = Tela_Teste.Desenhada(Of frm_Outras_Notas)()
                Dim Item = Tela_Teste.Desenhada(Of frm_Outras_Notas_Itens)()
                Definir_Tela("frm_Outras_Notas", Nota)
                Definir_Tela("frm_Outras_Notas_Itens", Item)
                Try
                    Achar(Of Label)(Nota, "lbl_Cod").Text = "20"
                    Achar(Of TextBox)(Item, "ed_Item").Text = "1"
                    Using Tela = Tela_Teste.Desenhada(Of frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao)()
                        Achar(Of Label)(Tela, "lbl_ID").Text = "1"
                        Achar(Of TextBox)(Tela, "ed_Nota").Text = "20"
                        Achar(Of TextBox)(Tela, "ed_Item_NF").Text = "1"
                        Achar(Of TextBox)(Tela, "ed_Item").Text = "1"
                        Chamar(Tela, "Excluir")
                    End Using
                Finally
                    Definir_Tela("frm_Outras_Notas", Nothing)
                    Definir_Tela("frm_Outras_Notas_Itens", Nothing)
                    Nota.Dispose()
                    Item.Dispose()
                End Try
                Adicoes = Tela_Teste.Linhas("SELECT CD_NOTA || ' ' || CD_ITEM_NF || ' ' || CD_ITEM FROM TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES ORDER BY CD_NOTA, CD_ITEM")
            End Sub)
        Assert.Equal({"20 1 1", "21 1 1"}, Adicoes)
    End Sub

End Class
