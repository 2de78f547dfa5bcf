Imports dalroLor

''' <summary>The receipt screen (frm_Financeiro_Recibos) as its designer builds it, with the main window built.</summary>
Public Class Financeiro_Recibos_Tests

    ''' <summary>
    ''' Clearing the received amount and leaving the field marks it as invalid and shows the amounts as zero, instead of
    ''' stopping on a conversion error.
    ''' </summary>
    <Fact>
    Public Sub Valor_recebido_apagado_marca_o_campo_e_zera_os_valores()
        Dim Erro As String = Nothing, Valor As String = Nothing
        Dim Mostradas = Tela_Teste.Executar(
            Sub()
                Dim Erros = Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Recibos)()
                        Dim Campo = Tela_Teste.Achar(Of TextBox)(Tela, "txt_VlRecebido")
                        Campo.Text = "100"
                        Tela_Teste.Sair_Do_Campo(Campo, "")
                        Erro = Erros.GetError(Campo)
                        Valor = Campo.Text
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal("Valor Informado é Inválido.", Erro)
        Assert.Equal(Format(0, "Standard"), Valor)
    End Sub

End Class
