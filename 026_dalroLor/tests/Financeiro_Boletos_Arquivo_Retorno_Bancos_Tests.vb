Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The boleto return screen (frm_Financeiro_Boletos_Arquivo_Retorno) as its designer builds it, in pt-BR, for company 1,
''' branch 1 and user 1, reading a return file of one bank into the staging table TMP_FINANCEIRO_BOLETOS_RETORNO on a
''' schema of each test (SQL Server's dialect translated: DBO., WITH (NOLOCK), CONVERT(DATETIME, ..., 102 or 3)).
''' </summary>
Public Class Financeiro_Boletos_Arquivo_Retorno_Bancos_Tests

    Private Shared Function Traducao(Sql As String) As String
        Sql = Tela_Teste.Sem_Dialeto(Sql)
        Sql = Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)")
        Return Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'),\s*3\)", "TO_TIMESTAMP($1, 'DD/MM/YY')")
    End Function

    ''' <summary>Agreement 3 of bank Banco, the titles 700 (grouped original 50,00) and 701 (none: NULL), and the staging table.</summary>
    Private Shared Function Tabelas(Banco As String) As String
        Return "CREATE TABLE SEL_FINANCEIRO_BOLETOS_CONVENIOS (CD_CONVENIO INT, NR_BANCO VARCHAR(3), NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO INT, " &
               "X_GERANOSSONUMERO INT, CD_CARTEIRA INT); " &
               "INSERT INTO SEL_FINANCEIRO_BOLETOS_CONVENIOS VALUES (3, '" & Banco & "', 1, 0, 0); " &
               "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER (CD_LANCAMENTO INT, CD_NOTA_FATURAMENTO INT, CD_CLIENTE INT); " &
               "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER VALUES (700, NULL, 5), (701, NULL, 6); " &
               "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO INT, NR_PARCELA INT, NR_NOSSO_NUMERO BIGINT, CD_CONVENIO INT, " &
               "VL_SALDO NUMERIC(15,2), VL_PARCELA_ORIGINAL_TITULO_AGRUPADO NUMERIC(15,2), X_BOLETO_AGRUPADO BOOLEAN); " &
               "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS VALUES (700, 1, 123, 3, 100, 50, FALSE), (701, 1, 456, 3, 80, NULL, FALSE); " &
               "CREATE TABLE TMP_FINANCEIRO_BOLETOS_RETORNO (ORDEM SERIAL, VL_PARCELA_ORIGINAL_TITULO_AGRUPADO NUMERIC(15,2), CD_LANCAMENTO INT, " &
               "X_BOLETO_AGRUPADO INT, NR_PARCELA INT, CD_NOTA_FATURAMENTO INT, CD_CLIENTE INT, CD_USUARIO INT, CD_RETORNO_BANCO INT, " &
               "NR_DOCUMENTO BIGINT, DS_IDENTIFICACAO_TITULO VARCHAR(60), NR_NOSSO_NUMERO VARCHAR(20), DT_VENCIMENTO TIMESTAMP, DT_CREDITO TIMESTAMP, " &
               "VL_DESPESAS NUMERIC(15,2), VL_TITULO NUMERIC(15,2), VL_PAGO NUMERIC(15,2), VL_DESCONTO NUMERIC(15,2), VL_JURO NUMERIC(15,2), " &
               "VL_SALDO NUMERIC(15,2), X_DESCONTADO INT, X_LOCALIZADO INT, DS_IDENTIFICACAO_OCORRENCIA VARCHAR(100), DS_MOTIVO_OCORRENCIA_HUM VARCHAR(100), " &
               "DS_MOTIVO_OCORRENCIA_DOIS VARCHAR(100), DS_MOTIVO_OCORRENCIA_TRES VARCHAR(100), DS_MOTIVO_OCORRENCIA_QUATRO VARCHAR(100), " &
               "DS_MOTIVO_OCORRENCIA_CINCO VARCHAR(100))"
    End Function

    ''' <summary>A 400-column line of blanks with each text of Campos (position, text, position, text ...) at its position.</summary>
    Private Shared Function Linha(ParamArray Campos As Object()) As String
        Dim Texto As Char() = New String(" "c, 400).ToCharArray()
        For i As Integer = 0 To Campos.Length - 1 Step 2
            CStr(Campos(i + 1)).CopyTo(0, Texto, CInt(Campos(i)) - 1, CStr(Campos(i + 1)).Length)
        Next
        Return New String(Texto)
    End Function

    ''' <summary>Zeroed amounts of a detail line, an occurrence "06" with motive "00" and its due and credit dates.</summary>
    Private Shared ReadOnly Detalhe As Object() = {81, "0", 87, "00", 109, "06", 111, "010624", 147, "310524", 153, "0000000000000",
        182, "0000000", 189, "0000000000000", 241, "0000000000000", 254, "0000000000000", 267, "0000000000000", 280, "0000000000000"}

    ''' <summary>
    ''' Writes the lines to a file, has the reader Leitor of the screen read it for agreement 3 and gives the staged rows
    ''' in file order, each as the columns Colunas (an SQL text expression).
    ''' </summary>
    Private Shared Function Importar(Esquema As String, Banco As String, Leitor As String, Colunas As String, ParamArray Linhas As String()) As String()
        Dim Arquivo = Path.Combine(Path.GetTempPath(), Esquema & "_" & Guid.NewGuid().ToString("N") & ".ret")
        File.WriteAllLines(Arquivo, Linhas)
        Dim Staged As String() = Nothing
        Try
            Tela_Teste.Na_Filial(Esquema, Tabelas(Banco), AddressOf Traducao,
                Sub()
                    Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                    Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Boletos_Arquivo_Retorno)()
                        Tela_Teste.Achar(Of TextBox)(Tela, "txt_Convenio").Text = "3"
                        Tela.GetType().GetMethod(Leitor, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).Invoke(Tela, {Arquivo})
                    End Using
                    Staged = Tela_Teste.Linhas("SELECT " & Colunas & " FROM TMP_FINANCEIRO_BOLETOS_RETORNO ORDER BY ORDEM")
                End Sub)
        Finally
            File.Delete(Arquivo)
        End Try
        Return Staged
    End Function

    Private Const Agrupado_Nosso_Documento As String =
        "CAST(VL_PARCELA_ORIGINAL_TITULO_AGRUPADO AS VARCHAR) || '|' || NR_NOSSO_NUMERO || '|' || CAST(NR_DOCUMENTO AS VARCHAR)"

    ''' <summary>
    ''' Viacred: title 700/1 (grouped original 50,00, document 1234), then a slip of no title with a blank document, then
    ''' title 701/1 whose grouped original is NULL, as an ordinary slip has it. All three are staged: the unmatched slip
    ''' with 0, no number and document 0, not the values of the slip before it, and title 701 with 0.
    ''' </summary>
    <Fact>
    Public Sub Viacred_nao_leva_valores_do_boleto_anterior_e_aceita_original_agrupado_nulo()
        Dim Staged = Importar("viacred", "085", "Ler_Retorno_Viacred", Agrupado_Nosso_Documento,
            Linha(1, "02RETORNO", 77, "085VIACRED"),
            Linha(Detalhe.Concat({1, "7", 41, "000700", 47, "000001", 63, "00000012345", 117, "00001234"}).ToArray()),
            Linha(Detalhe.Concat({1, "7", 41, "000999", 47, "000001", 63, "00000099999"}).ToArray()),
            Linha(Detalhe.Concat({1, "7", 41, "000701", 47, "000001", 63, "00000067890", 117, "00005678"}).ToArray()))
        Assert.Equal({"50.00|00000012345|1234", "0.00||0", "0.00|00000067890|5678"}, Staged)
    End Sub

    ''' <summary>
    ''' Banco do Brasil, agreement without own slip numbers: a line with no entry code whose slip number 123 (columns
    ''' 64-80 less the 7 characters at 32-38) is title 700/1's is staged as found, and the unmatched line after it, with
    ''' a blank document, gets 0, no slip number and document 0.
    ''' </summary>
    <Fact>
    Public Sub BB_acha_pelo_nosso_numero_sem_codigo_de_lancamento_e_nao_leva_o_anterior()
        Dim Staged = Importar("bb", "001", "Ler_Retorno_BB", "CAST(X_LOCALIZADO AS VARCHAR) || '|' || CAST(CD_LANCAMENTO AS VARCHAR) || '|' || " & Agrupado_Nosso_Documento,
            Linha(1, "02RETORNO", 77, "001BANCO DO BRASIL"),
            Linha(Detalhe.Concat({1, "7", 32, "1234567", 63, "01234567", 71, "0000000123", 117, "00001234"}).ToArray()),
            Linha(Detalhe.Concat({1, "7", 32, "1234567", 63, "01234567", 71, "0000000999"}).ToArray()))
        Assert.Equal({"1|700|50.00|01234567000|1234", "0|0|0.00||0"}, Staged)
    End Sub

    ''' <summary>
    ''' Mercantil: credit date 250314 and occurrence date 250315 (YYMMDD) are staged as 14/03/2025 and 15/03/2025, and
    ''' the sum 123.45 + 1.00 of columns 202-214 and 280-292, which goes to VL_JURO, as 124.45 under pt-BR.
    ''' </summary>
    <Fact>
    Public Sub Mercantil_grava_datas_e_juros_como_no_arquivo()
        Dim Staged = Importar("mercantil", "389", "Ler_Retorno_Mercantil",
            "TO_CHAR(DT_VENCIMENTO, 'YYYY-MM-DD') || '|' || TO_CHAR(DT_CREDITO, 'YYYY-MM-DD') || '|' || CAST(VL_JURO AS VARCHAR)",
            Linha(1, "02RETORNO", 77, "389MERCANTIL"),
            Linha(Detalhe.Concat({1, "1", 147, "250314", 202, "0000000012345", 296, "250315", 280, "0000000000100"}).ToArray()))
        Assert.Equal({"2025-03-14|2025-03-15|124.45"}, Staged)
    End Sub

End Class
