Imports System.Reflection
Imports dalroLor

''' <summary>
''' The main menu's export leaves open their screens through jalneMex.Conexao (Get_Exportacao_Arquivos), which finds
''' the screen named in the library or in this program, beside the main window's type.
''' </summary>
Public Class Exportacao_Tests

    <Fact>
    Public Sub Integracao_Contabil_Mivorio_Direto_abre_a_tela_do_programa_na_janela_principal()
        Dim Apos_Menu As String() = Nothing
        Dim Apos_Desconhecida As String() = Nothing
        Tela_Teste.Executar(Sub()
                                Dim Principal = CType(Tela_Teste.Principal_Sem_Login().ContainerControl, frm_Principal)
                                Try
                                    Dim Menu = CType(GetType(frm_Principal).GetProperty("mnu_Exportar_Integracao_Contabil_Mivorio_Direto", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Principal), ToolStripMenuItem)
                                    Menu.PerformClick()
                                    Apos_Menu = Principal.MdiChildren.Select(Function(f) f.GetType().FullName).ToArray()
                                    Assert.Same(Principal, jalneMex.Variaveis.frm_Pai)
                                    Get_Exportacao_Arquivos("frm_Tela_Inexistente", True)
                                    Apos_Desconhecida = Principal.MdiChildren.Select(Function(f) f.GetType().FullName).ToArray()
                                Finally
                                    For Each Filha In Principal.MdiChildren
                                        Filha.Close()
                                    Next
                                    Tela_Teste.Definir_Principal(Nothing)
                                End Try
                            End Sub)

        Assert.Equal({"dalroLor.frm_Integracao_Mivorio_Tributario"}, Apos_Menu)
        ' A name that is no screen opens nothing.
        Assert.Equal(Apos_Menu, Apos_Desconhecida)
    End Sub

End Class
