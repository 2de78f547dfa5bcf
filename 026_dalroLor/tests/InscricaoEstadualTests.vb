' Both theories call the check inside Tela_Teste.Executar and compare its returned string: empty
' for an accepted registration, the invalid message otherwise.
Imports dalroLor

''' <summary>The state registration check the registration screens run (Funcoes.CheckIE): each state's length and check digits.</summary>
Public Class InscricaoEstadualTests

    ''' <summary>
    ''' ISENTO is accepted in place of a number.
    ''' </summary>
    <Theory>
    <InlineData("110.042.490.114", "SP")>
    <InlineData("062.307.904/0081", "MG")>
    <InlineData("123.45678-50", "PR")>
    <InlineData("224/3658792", "RS")>
    <InlineData("ISENTO", "BA")>
    Public Sub Inscricoes_validas_de_cada_estado_passam(Inscricao As String, Uf As String)
        Dim Resposta As String = Nothing
        Tela_Teste.Executar(Sub() Resposta = Funcoes.CheckIE(Inscricao, Uf))
        Assert.Equal("", Resposta)
    End Sub

    ''' <summary>
    ''' The last case is a valid PR number checked as SP, refused because its digit count does not
    ''' fit SP.
    ''' </summary>
    <Theory>
    <InlineData("110.042.490.115", "SP")>
    <InlineData("062.307.904/0082", "MG")>
    <InlineData("123.45678-50", "SP")>
    Public Sub Digito_errado_ou_tamanho_de_outro_estado_e_recusado(Inscricao As String, Uf As String)
        Dim Resposta As String = Nothing
        Tela_Teste.Executar(Sub() Resposta = Funcoes.CheckIE(Inscricao, Uf))
        Assert.Equal("Inscrição Estadual Inválida.", Resposta)
    End Sub
End Class
