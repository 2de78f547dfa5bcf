Imports System.Reflection
Imports dalroLor

''' <summary>
''' The goal screens of branches, entities and states, as a user drives them, against a schema of this test in the
''' PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). The screens are not shown, so
''' their error reports stay silent; each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Metas_Tests

    Private Const Esquema As String = "metas_teste"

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

    ''' <summary>
    ''' Logged in on branch 1, the user types branch 2 in the goal screen of entities and adds the year 2027 for seller 7,
    ''' which branch 2 already has: the goal is refused as already there, and branch 2 keeps one goal for that year.
    ''' </summary>
    <Fact>
    Public Sub Meta_de_outra_filial_ja_existente_e_recusada()
        Dim Metas As String() = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("metas_filial", "CREATE TABLE TBL_ENTIDADES_METAS (CD_META SERIAL, CD_EMPRESA INT, CD_FILIAL INT, CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(60), " &
                                                             "NR_ANO INT, CD_USUARIO INT, CD_USUARIOAT INT, CD_MATERIAL INT, DS_MATERIAL VARCHAR(60), CD_SUBGRUPO INT, DS_SUBGRUPO VARCHAR(60)); " &
                                                             "INSERT INTO TBL_ENTIDADES_METAS (CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, NR_ANO) VALUES (1, 2, 7, 2027)", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.Dt_Servidor_Login = New Date(2026, 3, 1).ToShortDateString()
                Using Tela As New frm_Entidades_Metas
                    Achar(Of TextBox)(Tela, "ed_Filial").Text = "2"
                    Achar(Of TextBox)(Tela, "txt_Vendedor").Text = "7"
                    Achar(Of TextBox)(Tela, "txt_NrAno").Text = "2027"
                    Levantar(Achar(Of Button)(Tela, "btn_Adicionar_Intervalo"), "OnClick", EventArgs.Empty)
                End Using
                Metas = Tela_Teste.Linhas("SELECT CD_META FROM TBL_ENTIDADES_METAS WHERE CD_FILIAL = 2 AND CD_ENTIDADE = 7 AND NR_ANO = 2027")
            End Sub)
        Assert.Contains("Já Existe uma Meta o Ano Informado.", Mensagens)
        Assert.Single(Metas)
    End Sub

End Class
