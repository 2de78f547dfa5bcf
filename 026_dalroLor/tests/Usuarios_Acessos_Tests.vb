Imports dalroLor

''' <summary>
''' The user's access screen (frm_Usuarios_Acessos): the buttons that grant a right on every screen of the selected
''' tab, for the user whose code frm_Usuarios shows.
''' </summary>
Public Class Usuarios_Acessos_Tests

    ''' <summary>The screen as its designer builds it, with tab Aba selected.</summary>
    Private Shared Function Tela_Na_Aba(Aba As String) As frm_Usuarios_Acessos
        Dim Tela = Tela_Teste.Desenhada(Of frm_Usuarios_Acessos)()
        Dim Abas = Tela_Teste.Achar(Of TabControl)(Tela, "tab_Acessos")
        Abas.SelectedTab = Abas.TabPages.Cast(Of TabPage)().First(Function(t) t.Text = Aba)
        Return Tela
    End Function

    <Fact>
    Public Sub Visualizar_com_a_grade_da_aba_vazia_libera_o_menu_principal()
        Dim Liberado As Boolean = False
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Using Tela = Tela_Na_Aba("Ajuda")
                    Tela_Teste.Chamar(Tela, "btn_Visualizar_Click", Tela, EventArgs.Empty)
                End Using
                Liberado = Tela_Teste.Achar(Of MenuStrip)(CType(Tela_Teste.Principal(), Form), "menu").Enabled
                Tela_Teste.Definir_Principal(Nothing)
            End Sub)
        Assert.True(Liberado)
    End Sub

End Class
