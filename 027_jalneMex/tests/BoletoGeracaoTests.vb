' Checks that Gerar_Boleto_Bancario issues a Bradesco slip for one instalment against a schema
' built in the constructor and dropped in Dispose. The slip takes the next nosso número after the
' convenio's starting number and writes that number back to the convenio. It stores the digitable
' line on the instalment and writes one row for printing. The second instalment shows that only
' the instalment asked for is changed.
Imports System.Globalization
Imports System.Threading
Imports jalneMex

''' <summary>
''' Gerar_Boleto_Bancario on the test database: a new Bradesco slip for one instalment. The expected
''' bar code and digitable line were worked out by hand from the FEBRABAN rules.
''' </summary>
Public Class BoletoGeracaoTests
    Implements IDisposable

    Private Const Esquema As String = "teste_boleto_geracao"
    Private ReadOnly Cn As ADODB.Connection

    Public Sub New()
        ' The date literals inserted below and the library's date parsing are read day-first under
        ' pt-BR, so 15/03/2010 is 15 March.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        Cn = BancoTeste.Abrir(Esquema)
        ' The convenio holds the bank, agency, account, wallet and the last nosso número used; the
        ' library reads it through the SRE_ view created next.
        Cn.Execute("CREATE TABLE TBL_FINANCEIRO_BOLETOS_CONVENIOS (CD_CONVENIO BIGINT, NR_BANCO VARCHAR(3), NR_AGENCIA VARCHAR(5), NR_CONTACORRENTE VARCHAR(10), " &
                   "NR_CARTEIRA VARCHAR(3), NR_CONVENIO VARCHAR(10), NR_NOSSO_NUMERO_INI BIGINT)")
        Cn.Execute("CREATE VIEW SRE_FINANCEIRO_BOLETOS_CONVENIO AS SELECT * FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS")
        Cn.Execute("CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO BIGINT, NR_PARCELA INTEGER, CD_NOTA_FATURAMENTO BIGINT, CD_CONVENIO BIGINT, " &
                   "NR_NOSSO_NUMERO BIGINT, DS_CODIGO_BARRA_LINHA_DIGITAVEL VARCHAR(60), NR_DOCUMENTO VARCHAR(20), CD_SACADO BIGINT, DS_SACADO VARCHAR(60), " &
                   "DS_CEDENTE VARCHAR(60), DT_EMISSAO TIMESTAMP, DT_VENCIMENTO TIMESTAMP, VL_PARCELA NUMERIC(12,2))")
        ' The view passes straight through to the table, so updates the library makes are visible
        ' when the table is queried directly.
        Cn.Execute("CREATE VIEW SRE_FINANCEIRO_BOLETOS_PARCELAS AS SELECT * FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")
        ' CD_BOLETO is SERIAL, so rows can be inserted without giving it; this is the table the
        ' printed slips are written to.
        Cn.Execute("CREATE TABLE TMP_BOLETOS (CD_BOLETO SERIAL, CD_USUARIO BIGINT, CD_LANCAMENTO BIGINT, NR_PARCELA INTEGER, NR_DOCUMENTO VARCHAR(20), CD_SACADO BIGINT, " &
                   "DS_SACADO VARCHAR(60), DS_CEDENTE VARCHAR(60), DT_EMISSAO TIMESTAMP, DT_VENCIMENTO TIMESTAMP, VL_PARCELA NUMERIC(12,2), NR_BANCO VARCHAR(3), " &
                   "NR_AGENCIA VARCHAR(5), NR_CONTACORRENTE VARCHAR(10), NR_CARTEIRA VARCHAR(3), NR_CONVENIO VARCHAR(10), NR_NOSSONUMERO VARCHAR(20), " &
                   "DS_CODIGO_BARRAS VARCHAR(44), DS_LINHA_DIGITAVEL VARCHAR(60))")
        ' Convenio 5 starts at nosso número 122, so the next slip expects 123.
        Cn.Execute("INSERT INTO TBL_FINANCEIRO_BOLETOS_CONVENIOS VALUES (5, '237', '1234', '12345', '09', '1234567', 122)")
        ' Both instalments of launch 40 start with no convenio, nosso número or line; only their
        ' due dates differ (15/03/2010 and 15/04/2010), and the value 123.45 becomes 0000012345 in
        ' the bar code.
        Cn.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS VALUES (40, 1, 900, NULL, NULL, NULL, '1020', 77, 'JOAO DA SILVA', 'EMPRESA TESTE', " &
                   "'2010-02-15', '2010-03-15', 123.45), (40, 2, 900, NULL, NULL, NULL, '1020', 77, 'JOAO DA SILVA', 'EMPRESA TESTE', '2010-02-15', '2010-04-15', 123.45)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        BancoTeste.Fechar(Cn, Esquema)
    End Sub

    <Fact>
    Public Sub New_slip_takes_the_next_nosso_numero_and_stores_bar_code_and_line()
        ' User 3 is expected back as CD_USUARIO of the printed row.
        Dim Boleto As New boleto(New Conexao With {.CnBanco_Principal = Cn, .Codigo_Usuario_Principal = 3})

        ' Free field: agency 1234, wallet 09, nosso número 00000000123, account 0012345, 0.
        Assert.Equal(123L, Boleto.Gerar_Boleto_Bancario("5", "122", 1, True, False, "frm_Financeiro_Boletos_Impressao_Coletiva", "40", "1", False, False, ""))

        ' Bank and currency 2379 with the first five free-field digits, then two ten-digit blocks,
        ' each field closed by its module-10 digit; then general digit 8, factor 4542 (15/03/2010)
        ' and value.
        Dim Linha As String = "23791.23405 90000.000019 23001.234501 8 45420000012345"
        Dim Parcela As ADODB.Recordset = Cn.Execute("SELECT CD_CONVENIO, NR_NOSSO_NUMERO, DS_CODIGO_BARRA_LINHA_DIGITAVEL FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE NR_PARCELA = 1")
        Assert.Equal(5L, CLng(Parcela.Fields("CD_CONVENIO").Value))
        Assert.Equal(123L, CLng(Parcela.Fields("NR_NOSSO_NUMERO").Value))
        Assert.Equal(Linha, Parcela.Fields("DS_CODIGO_BARRA_LINHA_DIGITAVEL").Value)

        Dim Impressao As ADODB.Recordset = Cn.Execute("SELECT CD_USUARIO, NR_NOSSONUMERO, DS_CODIGO_BARRAS, DS_LINHA_DIGITAVEL FROM TMP_BOLETOS")
        Assert.Equal(1, Impressao.RecordCount)
        Assert.Equal(3L, CLng(Impressao.Fields("CD_USUARIO").Value))
        Assert.Equal("123", Impressao.Fields("NR_NOSSONUMERO").Value)
        ' 237, currency 9, general digit 8, factor 4542, value 0000012345, then the 25-digit free
        ' field described above.
        Assert.Equal("23798454200000123451234090000000012300123450", Impressao.Fields("DS_CODIGO_BARRAS").Value)
        Assert.Equal(Linha, Impressao.Fields("DS_LINHA_DIGITAVEL").Value)

        ' The convenio's counter moves from 122 to 123, so the next slip takes 124.
        Assert.Equal(123L, CLng(Cn.Execute("SELECT NR_NOSSO_NUMERO_INI FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS").Fields(0).Value))
        ' The second instalment of the same launch keeps NULL, so only the requested instalment is
        ' numbered.
        Assert.True(IsDBNull(Cn.Execute("SELECT NR_NOSSO_NUMERO FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE NR_PARCELA = 2").Fields(0).Value))
    End Sub

End Class
