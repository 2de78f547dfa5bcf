Imports dalroLor

''' <summary>
''' The accounting registers (frm_Contabil_Historicos, frm_Contabil_Lancamentos_CTB), as a user drives them, against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO.).
''' </summary>
Public Class Contabil_Cadastros_Tests

    ''' <summary>
    ''' History 5 is stored: loading it (as a search or a save does) ends the loading state, so the main menu is
    ''' enabled again.
    ''' </summary>
    <Fact>
    Public Sub Localizar_historico_existente_libera_o_menu()
        Dim Ativo As Boolean = False
        Dim Mostradas = Tela_Teste.Na_Filial("historicos",
            Tela_Teste.Tabela_Relatorio("SEL_CONTABIL_HISTORICO", "CD_HISTORICO, DS_HISTORICO, CD_HISTORICO_VINCULADO, X_ATIVO, " &
                "X_COMPLEMENTO, X_DOCUMENTO, X_ENTIDADE, X_PARCELA, X_CHEQUE, DT_CADASTRO, DT_ATUALIZACAO, X_USAR_OBSERVACOES_COMPLEMENTO, " &
                "X_USAR_OBSERVACAO_COMPLEMENTO_LANCAMENTO_DIARIO, X_REFERENTE, X_UTILIZAR_SEPARADOR_DADOS, X_ESPECIE, X_COTACAO, " &
                "X_COMPLEMENTO_NOTA_FISCAL, X_EXIBIR_NUMERO_NFSE, DS_LOGIN, DS_LOGINAT") &
            "INSERT INTO SEL_CONTABIL_HISTORICO VALUES (5, 'TARIFAS', NULL, 1, 0, 0, 0, 0, 0, NOW(), NOW(), 0, 0, 0, 0, 0, 0, 0, 0, 'ADM', 'ADM')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela As New frm_Contabil_Historicos
                    Tela_Teste.Definir(Tela, "TbPermissoes", ConexaoBd.CnBanco.Execute("SELECT TRUE AS X_INCLUIR, TRUE AS X_EXCLUIR, TRUE AS X_ALTERAR"))
                    Dim Historicos As New ADODB.Recordset
                    Historicos.ActiveConnection = ConexaoBd.CnBanco
                    Historicos.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Tela_Teste.Definir(Tela, "TbHistoricos", Historicos)
                    Variaveis.Codigo_Pesquisado = 5
                    Tela_Teste.Chamar(Tela, "Localizar")
                    Ativo = Tela_Teste.Achar(Of MenuStrip)(CType(Tela_Teste.Principal(), Form), "menu").Enabled
                End Using
            End Sub)
        Assert.Empty(Mostradas)
        Assert.True(Ativo)
    End Sub

End Class
