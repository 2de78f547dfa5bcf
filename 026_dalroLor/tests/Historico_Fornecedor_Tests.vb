Imports dalroLor

''' <summary>
''' The supplier history screen (frm_Historico_Fornecedor) as its designer builds it, with the main window built.
''' </summary>
Public Class Historico_Fornecedor_Tests

    ''' <summary>
    ''' Settling from the transfers tab tells the settling screen that it was called for a transfer.
    ''' </summary>
    <Fact>
    Public Sub Baixar_na_aba_de_transferencias_chama_a_baixa_de_transferencia()
        Dim Chamou As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Variaveis.frm_Chamou = ""
                Using Tela = Tela_Teste.Desenhada(Of frm_Historico_Fornecedor)()
                    Dim Abas = Tela_Teste.Achar(Of TabControl)(Tela, "tab_Historicos")
                    Abas.SelectedTab = Abas.TabPages("tab_Transferencia")
                    Tela_Teste.Chamar(Tela, "btn_Baixar_Click", Nothing, EventArgs.Empty)
                    Chamou = Variaveis.frm_Chamou
                End Using
                Tela_Teste.Definir_Principal(Nothing)
            End Sub)
        Assert.Equal("frm_Historico_Fornecedor_Transferencia", Chamou)
    End Sub

End Class
