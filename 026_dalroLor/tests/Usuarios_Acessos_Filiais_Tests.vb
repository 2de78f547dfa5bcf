Imports dalroLor

''' <summary>
''' The user's access screen per company and branch (frm_Usuarios_Acessos_Filiais), as a user drives it. Each message
''' box is answered by closing it, which is no "No".
''' </summary>
Public Class Usuarios_Acessos_Filiais_Tests

    ''' <summary>
    ''' The user confirms "Todos" on the Faturamento tab while its grid is empty: nothing is written, and the main
    ''' window's menu, disabled while the screen works, is usable again.
    ''' </summary>
    <Fact>
    Public Sub Todos_com_a_grade_vazia_devolve_o_menu_principal()
        Dim Menu_Habilitado As Boolean = False
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela = Tela_Teste.Desenhada(Of frm_Usuarios_Acessos_Filiais)()
                        Tela_Teste.Achar(Of TabControl)(Tela, "tab_Acessos").SelectedTab = Tela_Teste.Achar(Of TabPage)(Tela, "tab_Faturamento")
                        Tela_Teste.Chamar(Tela, "btn_Todos_Click", Nothing, EventArgs.Empty)
                    End Using
                    Menu_Habilitado = Tela_Teste.Achar(Of MenuStrip)(CType(Tela_Teste.Principal(), Form), "menu").Enabled
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.True(Menu_Habilitado)
    End Sub

End Class
