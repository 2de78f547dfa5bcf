Imports System.Globalization
Imports System.Threading
Imports jalneMex

''' <summary>
''' Bar codes and digitable lines of slips made here; the expected values were worked out by hand
''' from the FEBRABAN rules (module-10 field digits, module-11 general digit, days since 07/10/1997).
''' The library runs in pt-BR, where CDate("07/10/1997") is 7 October 1997.
''' </summary>
Public Class BoletoTests

    Private ReadOnly _boleto As boleto

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        _boleto = New boleto(New Conexao())
    End Sub

    <Fact>
    Public Sub Bradesco_gives_the_bar_code_and_its_digitable_line()
        Dim Barras As String = _boleto.Codigo_Barras_Bradesco("237", "9", "15/03/2010", "0000012345", "1234090000001234500123450")

        Assert.Equal("23797454200000123451234090000001234500123450", Barras)
        Assert.Equal("23791.23405 90000.001231 45001.234504 7 45420000012345",
                     _boleto.Linha_Digitavel_Bradesco("237", "9", "15/03/2010", "0000012345", Barras))
    End Sub

    <Fact>
    Public Sub Due_date_factor_counts_days_from_07_10_1997()
        ' 03/07/2000 is day 1000 of the FEBRABAN count.
        Dim Barras As String = _boleto.Codigo_Barras_Bradesco("237", "9", "03/07/2000", "0000012345", "1234090000001234500123450")
        Assert.Equal("1000", Barras.Substring(5, 4))
        Assert.Equal("1000", _boleto.Linha_Digitavel_Bradesco("237", "9", "03/07/2000", "0000012345", Barras).Substring(40, 4))
    End Sub

    <Fact>
    Public Sub Due_date_factor_starts_again_at_1000_after_21_02_2025()
        Assert.Equal("34191169200001234561090001234510057721920000",
                     _boleto.Codigo_Barras_Itau("341", "9", "15/01/2027", "0000123456", "109", "000123451", "0057", "721920000"))
        Assert.Equal("9999", _boleto.Codigo_Barras_Itau("341", "9", "21/02/2025", "0000123456", "109", "000123451", "0057", "721920000").Substring(5, 4))
        Assert.Equal("1000", _boleto.Codigo_Barras_Itau("341", "9", "22/02/2025", "0000123456", "109", "000123451", "0057", "721920000").Substring(5, 4))
    End Sub

    <Fact>
    Public Sub General_digit_is_1_where_module_11_gives_0_10_or_11()
        Dim Barras As String = _boleto.Codigo_Barras_Bradesco("237", "9", "15/03/2010", "0000000002", "1234090000001234500123450")
        Assert.Equal("1", Barras.Substring(4, 1))
    End Sub

    <Fact>
    Public Sub Sicredi_appends_the_free_field_digit_before_the_general_one()
        Dim Barras As String = _boleto.Codigo_Barras_Sicredi("748", "9", "21/12/2012", "0000100000", "110200000012345678901000")

        Assert.Equal("74891555400001000001102000000123456789010007", Barras)
        Assert.Equal("74891.10200 00000.123455 67890.100075 1 55540000100000",
                     _boleto.Linha_Digitavel_Sicredi("748", "9", "21/12/2012", "0000100000", Barras))
    End Sub

    <Fact>
    Public Sub Caixa_SIGCB_gives_the_bar_code_with_its_free_field_digit()
        Dim Barras As String = _boleto.Codigo_Barras_Caixa("104", "9", "30/06/2015", "0000025050", "123456700000000200000001", True)

        Assert.Equal("10491647500000250501234567000000002000000018", Barras)
        Assert.Equal("10491.23456 67000.000009 20000.000180 1 64750000025050",
                     _boleto.Linha_Digitavel_Caixa("104", "9", "30/06/2015", "0000025050", Barras))
    End Sub

    <Fact>
    Public Sub Banrisul_raises_the_first_control_digit_when_module_11_leaves_1()
        ' Module 10 of this free field is 0; with it, module 11 (weights 2 to 7) leaves 1, which is
        ' not allowed, so the first digit becomes 1 and the second is worked out again: 8.
        Dim Barras As String = _boleto.Codigo_Barras_Banrisul("041", "9", "21/12/2012", "0000050000", "21234567890123450000042")

        Assert.Equal("04198555400000500002123456789012345000004218", Barras)
    End Sub

    ''' <summary>
    ''' The FEBRABAN rules every bank's slip keeps whatever its free field: 44 digits, the general digit
    ''' (module 11, weights 2 to 9, over the other 43; 0, 10 and 11 give 1), factor and value at 6 to 19,
    ''' and a line whose fields are bank and currency with positions 20-24, then 25-34 and 35-44, each with
    ''' its module-10 digit, then the general digit, factor and value. The banks whose lines are worked
    ''' out above and in LinhaDigitavelTests have no row here.
    ''' </summary>
    <Theory>
    <InlineData("001")>
    <InlineData("341")>
    <InlineData("041")>
    <InlineData("399 CNR")>
    <InlineData("399")>
    <InlineData("389")>
    <InlineData("356")>
    <InlineData("422")>
    Public Sub Slip_keeps_the_FEBRABAN_positions_and_digits(ByVal Banco As String)
        Const Vencimento As String = "15/08/2024", Fator As String = "9809", Valor As String = "0000008990"
        Dim Barras As String = "", Linha As String = ""
        Select Case Banco
            Case "001"
                ' As Gerar_Boleto_Bancario: convenio of 7 digits, nosso número of 10, wallet 17.
                Barras = _boleto.Codigo_Barras_Bradesco(Banco, "9", Vencimento, Valor, "000000" & "1234567" & "0000000123" & "17")
                Linha = _boleto.Linha_Digitavel_BB(Banco, "9", Vencimento, Valor, Barras)
            Case "341"
                ' As Gerar_Boleto_Bancario: wallet 109, nosso número, agency 1234 and account 12345 with their digits.
                Barras = _boleto.Codigo_Barras_Itau(Banco, "9", Vencimento, Valor, "109", "00000123" & boleto.Modulo_10("1234" & "12345" & "109" & "00000123"), "1234", "12345" & boleto.Modulo_10("1234" & "12345") & "000")
                Linha = _boleto.Linha_Digitavel_Itau(Banco, "9", Vencimento, Valor, Barras)
            Case "041"
                ' Product 2, system 1, agency 1234, beneficiary 1234567, nosso número 00000123, 40.
                Barras = _boleto.Codigo_Barras_Banrisul(Banco, "9", Vencimento, Valor, "21" & "1234" & "1234567" & "00000123" & "40")
                Linha = _boleto.Linha_Digitavel_Banrisul(Banco, "9", Vencimento, Valor, "2", "1", "1234", "1234567", "00000123", Barras)
            Case "399 CNR"
                ' Beneficiary 1234567, number 0000000012345, Julian date 2284, product 2; the line takes
                ' positions 20 to 41 from its arguments.
                Barras = _boleto.Codigo_Barras_HSBC("399", "9", Vencimento, Valor, "1234567", "0000000012345" & "2284" & "2")
                Linha = _boleto.Linha_Digitavel_HSBC("399", "9", "1234567", "00000000", Vencimento, Valor, "1234522", Barras)
            Case "399"
                ' Account 1234567 and number 0000000012345 (the line's arguments), then 00001.
                Barras = _boleto.Codigo_Barras_HSBC("399", "9", Vencimento, Valor, "1234567", "0000000012345" & "00001")
                Linha = _boleto.Linha_Digitavel_HSBC("399", "9", "0000000012345", "", Vencimento, Valor, "1234567", Barras)
            Case "389"
                Barras = _boleto.Codigo_Barras_Mercantil(Banco, "9", Vencimento, Valor, "1234567890123456789012345")
                Linha = _boleto.Linha_Digitavel_Mercantil(Banco, "9", Vencimento, Valor, Barras)
            Case "356"
                ' Real takes the factor in front of the value.
                Barras = _boleto.Codigo_Barras_Real(Banco, "9", Vencimento, Fator & Valor, "1234567890123456789012345")
                Linha = _boleto.Linha_Digitavel_Real(Banco, "9", Vencimento, Fator & Valor, Barras)
            Case "422"
                Barras = _boleto.Codigo_Barras_Safra(Banco, "9", Vencimento, Valor, "341", "7123456789012345678901232")
                Linha = _boleto.Linha_Digitavel_Safra(Banco, "9", Vencimento, Valor, "341", Barras)
        End Select

        Assert.Equal(44, Barras.Length)
        Assert.Equal(Fator & Valor, Barras.Substring(5, 14))
        Dim Soma As Integer = 0, Peso As Integer = 2
        For Each Digito As Char In StrReverse(Barras.Remove(4, 1))
            Soma += Val(Digito) * Peso
            Peso = If(Peso = 9, 2, Peso + 1)
        Next
        Assert.Equal(If(11 - Soma Mod 11 > 9, 1, 11 - Soma Mod 11).ToString(), Barras.Substring(4, 1))

        Dim Campos() As String = {Barras.Substring(0, 4) & Barras.Substring(19, 5), Barras.Substring(24, 10), Barras.Substring(34, 10)}
        For i As Integer = 0 To 2
            Soma = 0
            For j As Integer = 1 To Campos(i).Length
                Dim Produto As Integer = Val(Campos(i)(Campos(i).Length - j)) * If(j Mod 2 = 1, 2, 1)
                Soma += Produto \ 10 + Produto Mod 10
            Next
            Campos(i) = Campos(i).Insert(5, ".") & (10 - Soma Mod 10) Mod 10
        Next
        Assert.Equal(String.Join(" ", Campos) & " " & Barras.Substring(4, 1) & " " & Fator & Valor, Linha)
    End Sub

End Class
