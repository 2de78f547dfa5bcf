' Checks how the library turns return-file occurrence codes into text. For some banks the text
' comes from a table of occurrences kept per bank number. For others it comes from reason texts
' that need no database.
Imports jalneMex

''' <summary>
''' Return-file occurrence texts read from the occurrences the user registered per bank.
''' </summary>
Public Class BoletoOcorrenciasTests
    Implements IDisposable

    Private Const Esquema As String = "teste_boleto_ocorrencias"
    Private ReadOnly Cn As ADODB.Connection

    Public Sub New()
        Cn = BancoTeste.Abrir(Esquema)
        ' The same code 06 is stored for banks 133 and 85 with different texts, so a lookup that
        ' ignored the bank would return the wrong row.
        Cn.Execute("CREATE TABLE TBL_FINANCEIRO_BOLETOS_OCORRENCIAS (CD_ID SERIAL PRIMARY KEY, CD_OCORRENCIA VARCHAR(10), DS_OCORRENCIA VARCHAR(100), NR_BANCO INTEGER)")
        Cn.Execute("INSERT INTO TBL_FINANCEIRO_BOLETOS_OCORRENCIAS (CD_OCORRENCIA, DS_OCORRENCIA, NR_BANCO) VALUES " &
                   "('06', 'LIQUIDADO NA COOPERATIVA', 133), ('06', 'LIQUIDADO VIA 085', 85), ('09', 'BAIXADO', 85)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        BancoTeste.Fechar(Cn, Esquema)
    End Sub

    <Fact>
    Public Sub Each_bank_reads_its_own_registered_code()
        Dim Boleto As New boleto(New Conexao With {.CnBanco_Principal = Cn})

        ' Cresol reads bank 133's row, and its result is the code, " - ", then the description.
        Assert.Equal("06 - LIQUIDADO NA COOPERATIVA", Boleto.Get_Ocorrencia_Cresol("06"))
        Assert.Equal("06 - LIQUIDADO VIA 085", Boleto.Get_Ocorrencia_Viacred("06"))
        ' Cecred's reader hands the code as a number.
        Assert.Equal("09 - BAIXADO", Boleto.Get_Ocorrencia_Cecred(9))
        ' Registered for other banks only.
        Assert.Equal("", Boleto.Get_Ocorrencia_Daycoval("06"))
    End Sub

    <Fact>
    Public Sub Reason_keeps_its_description_when_its_code_is_listed_twice()
        ' The Conexao has no connection, so these reasons must come without querying a database.
        Dim Boleto As New boleto(New Conexao())

        Assert.Equal("Nao apresentado o Aviso de Desconto de Cred.de liquidado Atrasado", Boleto.Get_Motivo_Ocorrencia_Mercantil("25"))
        Assert.Equal("Solicitação número de dias para protesto", Boleto.Get_Motivo_Ocorrencia_Sicredi("AG", 6))
    End Sub

    <Fact>
    Public Sub Citibank_blank_occurrence_gives_empty_reason_without_an_error()
        Dim Boleto As New boleto(New Conexao())
        Dim Status As String = st_Status.Text
        ' The shared status text is cleared so that any error message written during the call
        ' would show up in the assert below.
        st_Status.Text = ""
        Try
            Assert.Equal("", Boleto.Get_Motivo_Ocorrencia_Citibank("  ", "09"))
            Assert.Equal("", st_Status.Text)
        Finally
            ' The previous status text is restored even when an assert fails, so other tests see
            ' it unchanged.
            st_Status.Text = Status
        End Try
    End Sub

End Class
