Imports dalroLor

''' <summary>
''' The "delete all" button (btn_Excluir_Multiplo) of the entity's linked-rows screens, against a schema of this test in
''' the PostgreSQL test database. The screens are not shown; each message box is answered by closing it, which is no
''' "No".
''' </summary>
Public Class Entidades_Excluir_Todos_Tests

    ''' <summary>
    ''' A read-only user (no right to add, change or delete) has the entity's two linked rows in the grid and clicks
    ''' "delete all": both rows stay in the table.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frm_Entidades_Filiais_Permitidas), "TBL_ENTIDADES_FILIAIS_PERMITIDAS")>
    <InlineData(GetType(frm_Entidades_Tabela_Frete_Vinculadas), "TBL_ENTIDADES_TABELA_FRETE_VINCULADAS")>
    <InlineData(GetType(frm_Entidades_Tabela_Preco), "TBL_ENTIDADES_TABELA_PRECOS")>
    <InlineData(GetType(frm_Entidades_Carteiras_Autorizada), "TBL_ENTIDADES_CARTEIRA_AUTORIZADAS")>
    <InlineData(GetType(frm_Entidades_Centro_Custos), "TBL_ENTIDADES_CENTRO_CUSTOS")>
    <InlineData(GetType(frm_Entidades_Equipamentos), "TBL_ENTIDADES_EQUIPAMENTOS")>
    Public Sub Usuario_sem_direito_de_excluir_nao_exclui_todos(Tipo As Type, Tabela As String)
        Dim Restantes As String() = Nothing
        Tela_Teste.Na_Filial("excluir_todos", "CREATE TABLE " & Tabela & " (CD_ID INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
                                                 "INSERT INTO " & Tabela & " (CD_ID) VALUES (1), (2)", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = CType(Activator.CreateInstance(Tipo), Form)
                    Tela_Teste.Definir(Tela, "TbPermissoes", ConexaoBd.CnBanco.Execute("SELECT FALSE AS X_INCLUIR, FALSE AS X_EXCLUIR, FALSE AS X_ALTERAR"))
                    Dim Vinculos As New DataTable
                    Vinculos.Columns.Add("CD_ID")
                    Vinculos.Rows.Add("1")
                    Vinculos.Rows.Add("2")
                    Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Detalhamento")
                    Grade.AutoGenerateColumns = False
                    Grade.DataSource = Vinculos
                    Dim Criada = Tela.Handle
                    Tela_Teste.Chamar(Tela, "btn_Excluir_Multiplo_Click", Tela, EventArgs.Empty)
                End Using
                Restantes = Tela_Teste.Linhas("SELECT CD_ID FROM " & Tabela & " ORDER BY CD_ID")
            End Sub)
        Assert.Equal({"1", "2"}, Restantes)
    End Sub

End Class
