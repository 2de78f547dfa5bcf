Imports dalroLor

''' <summary>
''' The contracts' variable charges screen (frm_Contratos_Gestao_Valores_Variaveis), designer-built.
''' </summary>
Public Class Contratos_Gestao_Valores_Tests

    ''' <summary>
    ''' A charge of 100 × 1 from 15 November to 15 February of the next year runs 4 months: the amount the balance
    ''' check adds is 400, not a negative one that lets any amount through.
    ''' </summary>
    <Fact>
    Public Sub Valor_do_lancamento_conta_os_meses_de_um_ano_para_o_outro()
        Dim Valor As Object = Nothing
        Tela_Teste.Executar(
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Contratos_Gestao_Valores_Variaveis)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtInicial").Text = "2025-11-15"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "2026-02-15"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "100"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "1"
                    Valor = Tela_Teste.Chamar(Tela, "CalcularValorAtual")
                End Using
            End Sub)
        Assert.Equal(400D, CDec(Valor))
    End Sub

End Class
