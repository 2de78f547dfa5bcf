Imports System.ComponentModel
Imports System.Reflection
Imports dalroLor

''' <summary>
''' The service order bulk update screen (frm_Ordem_Servico_Manutencao): its search filters as the user leaves them.
''' </summary>
Public Class Ordem_Servico_Manutencao_Tests

    Private Shared Sub Chamar(Tela As frm_Ordem_Servico_Manutencao, Metodo As String, ParamArray Argumentos As Object())
        GetType(frm_Ordem_Servico_Manutencao).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Tela, Argumentos)
    End Sub

    ''' <summary>
    ''' Clients 12 and 15 typed as "12;15", the list the search filter takes: leaving the field keeps the list as typed
    ''' and lets focus go, instead of opening the client search and clearing the field.
    ''' </summary>
    <Fact>
    Public Sub Lista_de_clientes_fica_como_digitada()
        Dim Texto As String = Nothing
        Dim Cancelado As Boolean = True
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Using Tela = Tela_Teste.Desenhada(Of frm_Ordem_Servico_Manutencao)()
                    Dim Cliente = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Cliente")
                    Cliente.Text = "12;15"
                    Dim Saida As New CancelEventArgs
                    Chamar(Tela, "txt_Cliente_Validating", Cliente, Saida)
                    Texto = Cliente.Text
                    Cancelado = Saida.Cancel
                End Using
            End Sub)
        Assert.Equal("12;15", Texto)
        Assert.False(Cancelado)
    End Sub

End Class
