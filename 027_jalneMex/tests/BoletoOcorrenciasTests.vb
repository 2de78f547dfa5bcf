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

        Assert.Equal("06 - LIQUIDADO NA COOPERATIVA", Boleto.Get_Ocorrencia_Cresol("06"))
        Assert.Equal("06 - LIQUIDADO VIA 085", Boleto.Get_Ocorrencia_Viacred("06"))
        ' Cecred's reader hands the code as a number.
        Assert.Equal("09 - BAIXADO", Boleto.Get_Ocorrencia_Cecred(9))
        ' Registered for other banks only.
        Assert.Equal("", Boleto.Get_Ocorrencia_Daycoval("06"))
    End Sub

End Class
