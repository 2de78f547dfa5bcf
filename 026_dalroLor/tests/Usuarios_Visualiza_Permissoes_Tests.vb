Imports dalroLor

''' <summary>
''' The screen that lists every user's rights on one window (frm_Usuarios_Visualiza_Permissoes), against a schema
''' of this test in the PostgreSQL test database.
''' </summary>
Public Class Usuarios_Visualiza_Permissoes_Tests

    ''' <summary>
    ''' The logged user (1) has no value in X_PERMITE_EDITAR_PERMISSOES_JANELAS: the screen hides its buttons that
    ''' change rights (Save, grant all), as for a user without the right.
    ''' </summary>
    <Fact>
    Public Sub Usuario_sem_valor_no_direito_de_editar_nao_ve_os_botoes_de_gravar()
        Dim Salvar As Boolean = True, Todos As Boolean = True
        Tela_Teste.Na_Filial("visualiza_permissoes", "CREATE TABLE TBL_USUARIOS (CD_CODUSUARIO INT, X_PERMITE_EDITAR_PERMISSOES_JANELAS BOOLEAN); " &
                                                        "INSERT INTO TBL_USUARIOS VALUES (1, NULL)", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela As New frm_Usuarios_Visualiza_Permissoes
                    Tela_Teste.Chamar(Tela, "Verifica_Permissao")
                    Dim Barra = Achar(Of ToolStrip)(Tela, "bar_Menu")
                    Salvar = Barra.Items.Find("btn_Salvar", True)(0).Available
                    Todos = Barra.Items.Find("btn_Todos", True)(0).Available
                End Using
            End Sub)
        Assert.False(Salvar)
        Assert.False(Todos)
    End Sub

End Class
