Imports dalroLor

''' <summary>
''' The entity ledger accounts screen (frm_Entidades_Conta_Contabil), as a user drives it, against a schema of this
''' test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK), GETDATE). The screen
''' is not shown; each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Entidades_Conta_Contabil_Tests

    ''' <summary>
    ''' Entity 7 has accounts 1 and 2 in the grid. The user deletes account 1: the grid lists only account 2 (it was
    ''' not reloaded, so the deleted row stayed listed).
    ''' </summary>
    <Fact>
    Public Sub Excluir_tira_a_conta_excluida_da_grade()
        Dim Listadas As Integer = -1
        Tela_Teste.Na_Filial("conta_contabil",
            "CREATE TABLE TBL_ENTIDADES_CONTA_CONTABEIS (CD_ID INT, CD_ENTIDADE INT, CD_EMPRESA INT, CD_CONTA_CTB_CLI INT, CD_CONTA_CTB_FOR INT, " &
                "CD_USUARIO INT, CD_USUARIOAT INT, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP); " &
            "INSERT INTO TBL_ENTIDADES_CONTA_CONTABEIS (CD_ID, CD_ENTIDADE, CD_EMPRESA, CD_CONTA_CTB_CLI) VALUES (1, 7, 1, 10), (2, 7, 1, 20); " &
            "CREATE VIEW SEL_ENTIDADES_CONTA_CONTABEIS AS SELECT CD_ID, CD_ENTIDADE, CD_EMPRESA, CD_CONTA_CTB_CLI, CAST(NULL AS VARCHAR(60)) AS DS_CONTA_CTB_CLI, " &
                "CD_CONTA_CTB_FOR, CAST(NULL AS VARCHAR(60)) AS DS_CONTA_CTB_FOR FROM TBL_ENTIDADES_CONTA_CONTABEIS; " &
            "CREATE TABLE TBL_EMPRESAS (CD_EMPRESA INT, DS_EMPRESA VARCHAR(60)); INSERT INTO TBL_EMPRESAS VALUES (1, 'MATRIZ')",
            Function(Sql) Replace(Tela_Teste.Sem_Dialeto(Sql), "GETDATE()", "NOW()"),
            Sub()
                Variaveis.frm_Chamou = ""
                Using Tela As New frm_Entidades_Conta_Contabil
                    Dim Criada = Tela.Handle
                    Tela_Teste.Definir(Tela, "TbPermissoes", ConexaoBd.CnBanco.Execute("SELECT TRUE AS X_INCLUIR, TRUE AS X_EXCLUIR, TRUE AS X_ALTERAR"))
                    Tela_Teste.Achar(Of TextBox)(Tela, "ed_Entidade").Text = "7"
                    Tela_Teste.Chamar(Tela, "Carrega_Grid_Itens")
                    Tela_Teste.Achar(Of Label)(Tela, "lbl_ID").Text = "1"
                    Tela_Teste.Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Excluir", True)(0).Enabled = True
                    Tela_Teste.Chamar(Tela, "Excluir")
                    Listadas = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Detalhamento").RowCount
                End Using
            End Sub)
        Assert.Equal(1, Listadas)
    End Sub

End Class
