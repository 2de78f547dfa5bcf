Imports dalroLor

''' <summary>
''' The time fields of the screens as Funcoes.Format_Hora checks and fills them when the user leaves one.
''' </summary>
Public Class Funcoes_Hora_Tests

    ''' <summary>
    ''' The user types "93015" (hour 9, minutes 30, seconds 15, no colons) in a time field and leaves it: the field
    ''' reads "9:30:15" and the time is accepted.
    ''' </summary>
    <Fact>
    Public Sub Hora_de_cinco_digitos_sem_separador_vira_hora_minuto_segundo()
        Dim Aceita As Boolean
        Dim Lida As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Try
                    Using Campo As New TextBox
                        Aceita = Funcoes.Format_Hora(Campo, "93015")
                        Lida = Campo.Text
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.True(Aceita)
        Assert.Equal("9:30:15", Lida)
    End Sub

End Class
