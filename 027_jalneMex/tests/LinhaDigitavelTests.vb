Imports System.Globalization
Imports System.Threading
Imports jalneMex

''' <summary>
''' The digitable line keeps its dots under the users' culture (pt-BR, where a bare "." of a mask is the
''' decimal comma); the lines were worked out by hand from the FEBRABAN rules.
''' </summary>
Public Class LinhaDigitavelTests

    <Fact>
    Public Sub Santander_and_Sicoob_lines_keep_their_dots_under_pt_BR()
        Dim Cultura As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        Try
            Dim Boleto As New boleto(New Conexao())
            Dim Santander As String = Boleto.Codigo_Barras_Santander("033", "9", "15/08/2024", "0000008990", "1234567" & "0000000043214" & "0" & "101")
            Assert.Equal("03399.12347 56700.000005 04321.401012 5 98090000008990",
                         Boleto.Linha_Digitavel_Santander("033", "9", "15/08/2024", "0000008990", "1234567", "0000000043214", "101", Santander))

            Dim Sicoob As String = Boleto.Codigo_Barras_Sicoob("756", "9", "15/08/2024", "0000008990", "1", "4321", "01" & "1234567" & "00000123" & "001")
            Assert.Equal("75691.43212 01123.456707 00001.230010 5 98090000008990",
                         Boleto.Linha_Digitavel_Sicoob("756", "9", "15/08/2024", "0000008990", "1", "4321", Sicoob))
        Finally
            Thread.CurrentThread.CurrentCulture = Cultura
        End Try
    End Sub

End Class
