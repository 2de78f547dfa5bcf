Imports System.Reflection
Imports dalroLor

''' <summary>
''' The goal screens of branches, entities and states, as a user drives them, against a schema of this test in the
''' PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). The screens are not shown, so
''' their error reports stay silent; each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Metas_Tests

    Private Const Esquema As String = "h73g9_teste"

    ''' <summary>
    ''' A user who may add and change but not delete, in edit mode (its edit button off), clicks Remover on a row of
    ''' the goal grid: the row stays in the table.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frm_Entidades_Metas), "TBL_ENTIDADES_METAS", "CD_META,CD_ENTIDADE,NR_ANO", "BTN_EXCLUIR_META")>
    <InlineData(GetType(frm_Filial_Metas), "TBL_EMPRESAS_FILIAIS_METAS", "CD_META,NR_ANO", "BTN_EXCLUIR_META")>
    <InlineData(GetType(frm_Filial_Metas_Comissao), "TBL_EMPRESAS_FILIAIS_METAS_COMISSAO", "CD_ID,PR_COMISSAO", "BTN_EXCLUIR_COMISSAO")>
    <InlineData(GetType(frm_Filial_Metas_Comissao_Participacao), "TBL_EMPRESAS_FILIAIS_METAS_COMISSAO_PARTICIPACAO", "CD_ID,NR_ANO", "BTN_EXCLUIR_META")>
    <InlineData(GetType(frm_Metas_Estados), "TBL_METAS_ESTADOS", "CD_META,CD_ESTADO,NR_ANO", "BTN_EXCLUIR_META")>
    Public Sub Usuario_sem_direito_de_excluir_nao_remove_meta_pela_grade(Tipo As Type, Tabela As String, Colunas As String, Botao As String)
        Dim Restantes As Integer = -1
        Dim Nomes = Colunas.Split(","c)
        Dim Valores = {"1", "7", "2027"}.Take(Nomes.Length).ToArray()
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""))
                ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                ConexaoBd.CnBanco.Execute("CREATE TABLE " & Tabela & " (" & String.Join(" INT, ", Nomes) & " INT); INSERT INTO " & Tabela & " VALUES (" & String.Join(", ", Valores) & ")")
                Try
                    Using Tela = CType(Activator.CreateInstance(Tipo), Form)
                        Dim Direitos As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT TRUE AS X_INCLUIR, FALSE AS X_EXCLUIR, TRUE AS X_ALTERAR")
                        Tipo.GetField("TbPermissoes", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, Direitos)
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Detalhamento")
                        Dim Metas As New DataTable
                        For Each Coluna In Nomes.Concat({Botao})
                            Metas.Columns.Add(Coluna)
                        Next
                        Metas.Rows.Add(Valores.Concat({"Remover"}).ToArray())
                        Grade.AutoGenerateColumns = False
                        Grade.DataSource = Metas
                        Dim Criada = Tela.Handle
                        Grade.CurrentCell = Grade.Rows(0).Cells(Botao)
                        Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Editar", True)(0).Enabled = False
                        Levantar(Grade, "OnCellContentClick", New DataGridViewCellEventArgs(Grade.Columns(Botao).Index, 0))
                    End Using
                    Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT COUNT(*) FROM " & Tabela)
                    Restantes = CInt(Rs.Fields(0).Value)
                    Rs.Close()
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal(1, Restantes)
    End Sub

    ''' <summary>
    ''' A subgroup's commission row has no group (CD_GRUPO NULL): leaving its group code cell keeps it NULL, so the next
    ''' save does not write 0 over it.
    ''' </summary>
    <Fact>
    Public Sub Sair_do_grupo_vazio_da_comissao_o_mantem_vazio()
        Dim Grupo As Object = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Using Tela As New frm_Filial_Metas_Comissao
                    Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Detalhamento")
                    Dim Comissoes As New DataTable
                    For Each Coluna In {"CD_ID", "NR_ANO", "CD_SUBGRUPO", "DS_SUBGRUPO", "CD_GRUPO", "DS_GRUPO", "PR_DESCONTO", "PR_COMISSAO", "BTN_EXCLUIR_COMISSAO"}
                        Comissoes.Columns.Add(Coluna)
                    Next
                    Comissoes.Rows.Add(1, 2027, 7, "SEMENTES", DBNull.Value, DBNull.Value, 0, 5, "Remover")
                    Grade.AutoGenerateColumns = False
                    Grade.DataSource = Comissoes
                    Dim Criada = Tela.Handle
                    Levantar(Grade, "OnCellValidated", New DataGridViewCellEventArgs(Grade.Columns("CD_GRUPO").Index, 0))
                    Grupo = Grade.Rows(0).Cells("CD_GRUPO").Value
                End Using
                Tela_Teste.Definir_Principal(Nothing)
            End Sub)
        Assert.IsType(Of DBNull)(Grupo)
    End Sub

End Class
