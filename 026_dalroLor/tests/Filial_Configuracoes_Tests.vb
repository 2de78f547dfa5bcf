Imports dalroLor

''' <summary>
''' The branch configuration screens (frm_Filial_Configuracoes_*), as a user drives them, against a schema of this test in
''' the PostgreSQL test database (SQL Server's dialect translated: DBO.).
''' </summary>
Public Class Filial_Configuracoes_Tests

    ''' <summary>
    ''' Branch 1 of company 1 has saved credit-bureau settings. Cancelling an edit of them reloads the saved e-mail (no other
    ''' screen decides it) and ends the loading state, so the main menu is enabled again.
    ''' </summary>
    <Fact>
    Public Sub Cancelar_edicao_da_Serasa_recarrega_a_configuracao_salva()
        Dim Email As String = Nothing
        Dim Ativo As Boolean = False
        Dim Mostradas = Tela_Teste.Na_Filial("serasa",
            "CREATE TABLE TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA (CD_ID INT, CD_FILIAL INT, CD_EMPRESA INT, DS_EMAIL VARCHAR(60), DS_EMAIL_SENHA VARCHAR(60)); " &
            "INSERT INTO TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA VALUES (4, 1, 1, 'credito@filial.com.br', NULL)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela As New frm_Filial_Configuracoes_Serasa
                    Dim Configuracao As New ADODB.Recordset
                    Configuracao.ActiveConnection = ConexaoBd.CnBanco
                    Configuracao.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Tela_Teste.Definir(Tela, "TbConfiguracao_Serasa", Configuracao)
                    Tela_Teste.Chamar(Tela, "Controla_Botoes", CByte(3))
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Email").Text = "outro@filial.com.br"
                    Tela_Teste.Chamar(Tela, "Cancelar")
                    Email = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Email").Text
                    Ativo = Tela_Teste.Achar(Of MenuStrip)(CType(Tela_Teste.Principal(), Form), "menu").Enabled
                End Using
            End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal("credito@filial.com.br", Email)
        Assert.True(Ativo)
    End Sub

End Class
