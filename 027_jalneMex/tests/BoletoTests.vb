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

End Class
