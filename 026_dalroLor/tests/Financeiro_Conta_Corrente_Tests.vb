Imports System.Reflection
Imports dalroLor

''' <summary>
''' The current-account register (frm_Financeiro_Conta_Corrente) as a user edits an account, with the main window built.
''' "Salvar Registro?" is answered Yes; every other message box is read and closed.
''' </summary>
Public Class Financeiro_Conta_Corrente_Tests

    ''' <summary>
    ''' An account being edited lost its name; the user presses New and answers Yes to saving it: the save stops on the
    ''' empty name, and the entry stays on screen (its accounting account still typed) for the user to correct.
    ''' </summary>
    <Fact>
    Public Sub Novo_com_gravacao_recusada_mantem_os_dados_digitados()
        Dim Conta_CTB As String = Nothing
        Dim Mostradas As List(Of String)
        Tela_Teste.Respondido = "Salvar Registro?"
        Try
            Mostradas = Tela_Teste.Executar(
                Sub()
                    Tela_Teste.Principal_Sem_Login()
                    Try
                        Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Conta_Corrente)()
                            For Each Botao In {"btn_Novo", "btn_Salvar"}
                                Botao_Da(Tela, Botao).Enabled = True
                            Next
                            Botao_Da(Tela, "btn_Editar").Enabled = False
                            Tela_Teste.Achar(Of TextBox)(Tela, "txt_Conta_CTB").Text = "1.1.01"
                            Tela_Teste.Chamar(Tela, "Novo", CByte(0))
                            Conta_CTB = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Conta_CTB").Text
                        End Using
                    Finally
                        Tela_Teste.Definir_Principal(Nothing)
                    End Try
                End Sub)
        Finally
            Tela_Teste.Respondido = Nothing
        End Try
        Assert.Contains("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", Mostradas)
        Assert.Equal("1.1.01", Conta_CTB)
    End Sub

    Private Shared Function Botao_Da(Tela As Form, Nome As String) As ToolStripButton
        Return CType(Tela.GetType().GetProperty(Nome, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ToolStripButton)
    End Function

End Class
