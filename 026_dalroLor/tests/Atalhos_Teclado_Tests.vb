Imports dalroLor

''' <summary>
''' The Ctrl shortcuts every screen takes from Carrega_Configuracoes_Formulario (Key_Down_Extra): Ctrl plus a key clicks
''' the toolbar button whose tooltip ends in that key's "CTRL + ..." label.
''' </summary>
Public Class Atalhos_Teclado_Tests

    ''' <summary>
    ''' On a screen whose toolbar has a button shown as "CTRL + F5", the user presses Ctrl+5: that button is not clicked,
    ''' the shortcut is Ctrl+F5, not Ctrl+5.
    ''' </summary>
    <Fact>
    Public Sub Ctrl_5_nao_clica_o_botao_de_Ctrl_F5()
        Dim Cliques As Integer = 0
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Variaveis.X_Usa_Atalho_Menu = True
                Try
                    Using Tela As New Form
                        Dim Barra As New ToolStrip With {.Name = "Barra"}
                        Dim Botao As New ToolStripButton With {.Name = "btn_Relatorio", .ToolTipText = "Relatório - CTRL + F5"}
                        AddHandler Botao.Click, Sub() Cliques += 1
                        Barra.Items.Add(Botao)
                        Tela.Controls.Add(Barra)
                        Procedures.Carrega_Configuracoes_Formulario(Tela)
                        Tela_Teste.Levantar(Tela, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.D5))
                    End Using
                Finally
                    Variaveis.X_Usa_Atalho_Menu = False
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal(0, Cliques)
    End Sub

End Class
