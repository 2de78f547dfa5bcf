Imports dalroLor

''' <summary>
''' The document type screen (frm_Tipo_Documentos) as a user fills its stock nature fields.
''' </summary>
Public Class Tipo_Documentos_Tests

    ''' <summary>
    ''' Clearing a valid stock nature code clears its description beside it; the transfer nature keeps its own.
    ''' </summary>
    <Fact>
    Public Sub Natureza_apagada_limpa_a_descricao_dela()
        Dim Descricoes As String() = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela = Tela_Teste.Desenhada(Of frm_Tipo_Documentos)()
                        Achar(Of TextBox)(Tela, "txt_CME").Text = "5"
                        Achar(Of Label)(Tela, "lbl_CME").Text = "VENDA"
                        Achar(Of Label)(Tela, "lbl_CME_Transferencia").Text = "TRANSFERENCIA"
                        Tela_Teste.Sair_Do_Campo(Achar(Of TextBox)(Tela, "txt_CME"), "")
                        Descricoes = {Achar(Of Label)(Tela, "lbl_CME").Text, Achar(Of Label)(Tela, "lbl_CME_Transferencia").Text}
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal({"", "TRANSFERENCIA"}, Descricoes)
    End Sub

End Class
