Imports dalroLor

''' <summary>
''' The issued-cheque screen (frm_Financeiro_Cheques_Emitidos) as its designer builds it, with the main window built,
''' for company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of this test.
''' </summary>
Public Class Financeiro_Cheques_Emitidos_Tests

    ''' <summary>
    ''' Saving for branch 1 with the value box left blank marks the fields and asks for them to be corrected, instead of stopping on
    ''' a conversion error.
    ''' </summary>
    <Fact>
    Public Sub Gravar_sem_valor_pede_para_corrigir_os_campos()
        Dim Mostradas = Tela_Teste.Na_Filial("cheques_emitidos_valor", "SELECT 1", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Cheques_Emitidos)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Filial").Text = "1"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_VlCheque").Text = ""
                    Tela_Teste.Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Salvar", True)(0).Enabled = True
                    Tela_Teste.Chamar(Tela, "Gravar", CByte(0))
                End Using
            End Sub)
        Assert.Equal({"Existem Campos que ainda não Foram Válidados. Favor Corrigir!"}, Mostradas.ToArray())
    End Sub

End Class
