Imports System.Reflection
Imports dalroLor

''' <summary>
''' Product groups, subgroups and their goals, sale rules and exchange items, as a user drives them, against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK),
''' GETDATE). The screens are not shown, so their error reports stay silent; each message box is answered by
''' closing it, which is no "No".
''' </summary>
Public Class Materiais_Grupos_Tests

    Private Const Esquema As String = "materiais_grupos_teste"

    Private Sub Abrir_Banco(Tabelas As String)
        ConexaoBd.CnBanco = New ADODB.Connection
        ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
        Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""), "GETDATE()", "NOW()"))
        ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
        ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
        ConexaoBd.CnBanco.Execute(Tabelas)
    End Sub

    Private Sub Fechar_Banco()
        ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        ConexaoBd.CnBanco.Close()
        Tela_Teste.Definir_Principal(Nothing)
    End Sub

    ''' <summary>The user's rights on the screen, as Get_Permissao_Usuario leaves them in the screen's TbPermissoes.</summary>
    Private Sub Permissoes(Tela As Form, Incluir As Boolean, Excluir As Boolean, Alterar As Boolean)
        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT " & Incluir & " AS X_INCLUIR, " & Excluir & " AS X_EXCLUIR, " & Alterar & " AS X_ALTERAR")
        Tela.GetType().GetField("TbPermissoes", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, Rs)
    End Sub

    ''' <summary>
    ''' Exchange items 1, 2 and 3 of product 7, stored so that the table returns item 3 before item 1: deleting item 2
    ''' numbers the rest 1 and 2, each keeping its order.
    ''' </summary>
    <Fact>
    Public Sub Exclusao_de_item_de_troca_renumera_os_demais_sem_repetir_numero()
        Dim Itens As String() = Nothing
        Dim Tecla As Int32 = Variaveis.Cd_Excluir
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Abrir_Banco("CREATE TABLE TBL_MATERIAIS_ITEM_TROCA (CD_ID SERIAL, CD_MATERIAL INT, CD_ITEM INT, CD_MATERIAL_TROCA INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
                            "INSERT INTO TBL_MATERIAIS_ITEM_TROCA (CD_MATERIAL, CD_ITEM, CD_MATERIAL_TROCA) VALUES (7, 3, 30), (7, 2, 20), (7, 1, 10)")
                Try
                    Variaveis.Cd_Excluir = Keys.F7
                    Using Tela As New frm_Materiais_Item_Troca
                        Permissoes(Tela, True, True, True)
                        Achar(Of TextBox)(Tela, "ed_Produto").Text = "7"
                        Achar(Of TextBox)(Tela, "ed_Item").Text = "2"
                        Achar(Of Label)(Tela, "lbl_ID").Text = "2"
                        Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Excluir", True)(0).Enabled = True
                        Levantar(Tela, "OnKeyDown", New KeyEventArgs(Keys.F7))
                    End Using
                    Itens = Tela_Teste.Linhas("SELECT CD_MATERIAL_TROCA || ':' || CD_ITEM FROM TBL_MATERIAIS_ITEM_TROCA ORDER BY CD_MATERIAL_TROCA")
                Finally
                    Variaveis.Cd_Excluir = Tecla
                    Fechar_Banco()
                End Try
            End Sub)
        Assert.Equal({"10:1", "30:2"}, Itens)
    End Sub

    ''' <summary>
    ''' Sale rules 1, 2 and 3 of subgroup 4, stored so that the table returns rule 3 before rule 1: deleting rule 2
    ''' numbers the rest 1 and 2, each keeping its order.
    ''' </summary>
    <Fact>
    Public Sub Exclusao_de_regra_de_venda_renumera_as_demais_sem_repetir_numero()
        Dim Itens As String() = Nothing
        Dim Tecla As Int32 = Variaveis.Cd_Excluir
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Abrir_Banco("CREATE TABLE TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA (CD_ID SERIAL, CD_SUBGRUPO INT, CD_ITEM INT, CD_SUBGRUPO_ITEM INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
                            "INSERT INTO TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA (CD_SUBGRUPO, CD_ITEM, CD_SUBGRUPO_ITEM) VALUES (4, 3, 30), (4, 2, 20), (4, 1, 10)")
                Try
                    Variaveis.Cd_Excluir = Keys.F7
                    Using Tela As New frm_Materiais_SubGrupo_Regras_Venda
                        Permissoes(Tela, True, True, True)
                        Achar(Of TextBox)(Tela, "ed_SubGrupo").Text = "4"
                        Achar(Of TextBox)(Tela, "ed_Item").Text = "2"
                        Achar(Of Label)(Tela, "lbl_ID").Text = "2"
                        Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Excluir", True)(0).Enabled = True
                        Levantar(Tela, "OnKeyDown", New KeyEventArgs(Keys.F7))
                    End Using
                    Itens = Tela_Teste.Linhas("SELECT CD_SUBGRUPO_ITEM || ':' || CD_ITEM FROM TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA ORDER BY CD_SUBGRUPO_ITEM")
                Finally
                    Variaveis.Cd_Excluir = Tecla
                    Fechar_Banco()
                End Try
            End Sub)
        Assert.Equal({"10:1", "30:2"}, Itens)
    End Sub

    ''' <summary>
    ''' A user with no right on a goals screen (read-only, its edit button off) clicks Remover on a goal of the grid:
    ''' the goal stays in the table.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frm_Materiais_Metas), "TBL_MATERIAIS_METAS", "MATERIAL")>
    <InlineData(GetType(frm_Materiais_Grupo_Metas), "TBL_MATERIAIS_GRUPO_METAS", "GRUPO")>
    <InlineData(GetType(frm_Materiais_SubGrupo_Metas), "TBL_MATERIAIS_SUBGRUPO_METAS", "SUBGRUPO")>
    Public Sub Usuario_sem_direito_de_excluir_nao_remove_meta_pela_grade(Tipo As Type, Tabela As String, Chave As String)
        Dim Restantes As String() = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Abrir_Banco("CREATE TABLE " & Tabela & " (CD_META INT, CD_" & Chave & " INT, NR_ANO INT); INSERT INTO " & Tabela & " VALUES (1, 7, 2027)")
                Try
                    Using Tela = CType(Activator.CreateInstance(Tipo), Form)
                        Permissoes(Tela, False, False, False)
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Detalhamento")
                        Dim Metas As New DataTable
                        For Each Coluna In {"CD_META", "CD_" & Chave, "DS_" & Chave, "NR_ANO", "BTN_EXCLUIR_META"}
                            Metas.Columns.Add(Coluna)
                        Next
                        Metas.Rows.Add("1", "7", "PRODUTO SETE", "2027", "Remover")
                        Grade.AutoGenerateColumns = False
                        Grade.DataSource = Metas
                        Dim Criada = Tela.Handle
                        Grade.CurrentCell = Grade.Rows(0).Cells("BTN_EXCLUIR_META")
                        Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Editar", True)(0).Enabled = False
                        Levantar(Grade, "OnCellContentClick", New DataGridViewCellEventArgs(Grade.Columns("BTN_EXCLUIR_META").Index, 0))
                    End Using
                    Restantes = Tela_Teste.Linhas("SELECT CD_META FROM " & Tabela)
                Finally
                    Fechar_Banco()
                End Try
            End Sub)
        Assert.Equal({"1"}, Restantes)
    End Sub

End Class
