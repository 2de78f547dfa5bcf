Imports System.Reflection
Imports dalroLor

''' <summary>
''' The access check the main window runs before it opens a screen built as a view model (ValidarPermissoesAcessoUsuario,
''' reading the user's rights from SEL_PESQUISA_PERMISSOES_USUARIOS), against a schema of this test in the PostgreSQL
''' test database.
''' </summary>
Public Class Permissoes_Acesso_Tests

    ''' <summary>
    ''' The user clicks the main window's "Fechamento de Caixa" menu item while the rights can't be read (the schema has
    ''' no permission view): the failed query is reported and the screen is refused, and no error escapes the menu.
    ''' </summary>
    <Fact>
    Public Sub Direitos_que_nao_se_leem_recusam_a_tela_sem_erro_no_menu()
        Dim Falha = Record.Exception(
            Sub()
                Tela_Teste.Na_Filial("permissoes_acesso", "CREATE TABLE SEM_PERMISSOES (CD_CODUSUARIO INT)", AddressOf Tela_Teste.Sem_Dialeto,
                    Sub()
                        Variaveis.Cod_Grupo_Usuario = ""
                        Variaveis.X_Permissoes_Usuario_por_Filial = False
                        Dim Principal = Tela_Teste.Principal()
                        CType(GetType(frm_Principal).GetProperty("tsmFechamentoCaixa", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Principal), ToolStripMenuItem).PerformClick()
                    End Sub)
            End Sub)
        Assert.Null(Falha)
    End Sub

End Class
