Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The import pre-calculation screen (frm_Pre_Calculo_Importacao) as it works out the taxes of an imported item from
''' what the user typed, on a designer-built screen, under the Brazilian culture the program runs in.
''' </summary>
Public Class Pre_Calculo_Importacao_Tests

    ''' <summary>
    ''' 10 units at 100,00 in the currency, rate 5, international freight 20 (100,00 converted): a total of 5.100,00 with
    ''' the freight. With PIS 2,10%, COFINS 9,65% and ICMS 18%, the PIS/COFINS base is 5.100,00 × 1,381884 = 7.047,61,
    ''' PIS 148,00 and COFINS 680,09; the ICMS base is (5.100,00 + 148,00 + 680,09) / 0,82 = 7.229,38, the freight
    ''' counted once and the PIS and COFINS of this calculation in it.
    ''' </summary>
    <Fact>
    Public Sub Base_do_ICMS_leva_o_frete_uma_vez_e_o_PIS_COFINS_do_calculo()
        Dim Base As String = Nothing
        Dim Mostradas = Tela_Teste.Na_Filial("pre_calculo_icms", "SELECT 1", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Pre_Calculo_Importacao)()
                    Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "10"
                    Achar(Of TextBox)(Tela, "txt_VlUnitario_Moeda").Text = "100"
                    Achar(Of TextBox)(Tela, "txt_VlCotacao").Text = "5"
                    Achar(Of TextBox)(Tela, "txt_VlFrete_Internacional").Text = "20"
                    Achar(Of TextBox)(Tela, "txt_PrPis").Text = "2,1"
                    Achar(Of TextBox)(Tela, "txt_PrCofins").Text = "9,65"
                    Achar(Of TextBox)(Tela, "txt_PrICMS").Text = "18"
                    GetType(frm_Pre_Calculo_Importacao).GetMethod("Formata_Campos", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                    Base = Achar(Of TextBox)(Tela, "txt_VlBase_ICMS").Text
                End Using
            End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal("7.229,38", Base)
    End Sub

End Class
