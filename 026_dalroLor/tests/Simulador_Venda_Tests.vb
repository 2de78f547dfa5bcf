Imports System.ComponentModel
Imports dalroLor

''' <summary>
''' The sales price simulator (frm_Simulador_Venda) as a user works its cost and credit fields, with no product
''' chosen, for a branch with no pricing rule (an empty TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA in a schema of
''' this test).
''' </summary>
Public Class Simulador_Venda_Tests

    Private Const Regras As String =
        "CREATE TABLE TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA (CD_ID INT, CD_EMPRESA INT, CD_FILIAL INT, " &
        "DS_REGRA_PRECO_SUGERIDO VARCHAR(200), DS_REGRA_PRECO_MINIMO_SUGERIDO VARCHAR(200))"

    ''' <summary>
    ''' The cost basis is "Custo Médio" and PIS is 1,65 %. The user types 10 in the cost and leaves the field: the
    ''' cost the prices are worked from stays 10.
    ''' </summary>
    <Fact>
    Public Sub Custo_digitado_fica_como_foi_digitado()
        Dim Custo As Double = -1
        Tela_Teste.Na_Filial("simulador_custo", Regras, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Simulador_Venda)()
                    Achar(Of ComboBox)(Tela, "cmb_Preco_Sugerido").SelectedIndex = 0
                    Achar(Of TextBox)(Tela, "txt_PrPis").Text = CStr(1.65)
                    Variaveis.txt_DescCampo = ""
                    Dim Campo = Achar(Of TextBox)(Tela, "txt_VlCusto_Calculo")
                    Campo.Text = "10"
                    Levantar(Campo, "OnValidating", New CancelEventArgs)
                    Custo = CDbl(Campo.Text)
                End Using
            End Sub)
        Assert.Equal(10.0, Custo)
    End Sub

    ''' <summary>
    ''' On cost basis "Custo Aquisição" the user types an ICMS credit of 5 %, then picks "Custo Médio", whose credit
    ''' fields are closed: the ICMS credit and its value go back to 0, as the PIS and Cofins credits do.
    ''' </summary>
    <Fact>
    Public Sub Credito_de_ICMS_volta_a_zero_ao_trocar_a_base_de_custo()
        Dim Credito As Double = -1
        Dim Valor_Credito As Double = -1
        Tela_Teste.Na_Filial("simulador_credito", Regras, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Simulador_Venda)()
                    Dim Base = Achar(Of ComboBox)(Tela, "cmb_Preco_Sugerido")
                    Base.SelectedIndex = 1
                    Achar(Of TextBox)(Tela, "txt_VlCusto_Calculo").Text = "100"
                    Achar(Of TextBox)(Tela, "txt_PrIcms_Credito").Text = "5"
                    Base.SelectedIndex = 0
                    Credito = CDbl(Achar(Of TextBox)(Tela, "txt_PrIcms_Credito").Text)
                    Valor_Credito = CDbl(Achar(Of Control)(Tela, "lbl_VlIcms_Credito").Text)
                End Using
            End Sub)
        Assert.Equal(0.0, Credito)
        Assert.Equal(0.0, Valor_Credito)
    End Sub

End Class
