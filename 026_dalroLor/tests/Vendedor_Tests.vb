Imports System.Windows.Forms
Imports dalroLor
Imports Xunit

''' <summary>
''' The salesperson register (frm_Vendedor) as a user fills it: the phone field corrected after a too-short number.
''' </summary>
Public Class Vendedor_Tests

    ''' <summary>
    ''' The user types a 7-digit phone (too short, flagged), then corrects it to 9 digits: the number is taken and
    ''' formatted and the error mark goes, rather than the stale mark staying on an accepted number.
    ''' </summary>
    <Fact>
    Public Sub Telefone_corrigido_para_nove_digitos_tira_a_marca_de_erro()
        Dim Erro As String = Nothing
        Dim Texto As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Dim Erros = Tela_Teste.Principal_Sem_Login()
                Using Tela As New frm_Vendedor
                    Dim Telefone = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Telefone")
                    Assert.True(Tela_Teste.Sair_Do_Campo(Telefone, "1234567"))
                    Tela_Teste.Sair_Do_Campo(Telefone, "123456789")
                    Erro = Erros.GetError(Telefone)
                    Texto = Telefone.Text
                End Using
                Tela_Teste.Definir_Principal(Nothing)
            End Sub)
        Assert.Equal("", Erro)
        Assert.Equal("1234-56789", Texto)
    End Sub

End Class
