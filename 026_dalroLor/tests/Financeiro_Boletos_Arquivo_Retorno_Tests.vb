Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports dalroLor

''' <summary>
''' The boleto return screen (frm_Financeiro_Boletos_Arquivo_Retorno) as its designer builds it, in pt-BR, for company 1,
''' branch 1 and user 1, reading a CNAB400 return file of agreement 3 into the staging table TMP_FINANCEIRO_BOLETOS_RETORNO
''' on a schema of each test. Dates are left "00" so that they are staged as NULL.
''' </summary>
Public Class Financeiro_Boletos_Arquivo_Retorno_Tests

    ''' <summary>
    ''' Agreement 3 of bank 254; title 700/1 (grouped original 50,00, already written off) and title 701/1 (grouped
    ''' original NULL, as an ordinary slip has it, open); the staging table.
    ''' </summary>
    Private Const Tabelas As String =
        "CREATE TABLE SEL_FINANCEIRO_BOLETOS_CONVENIOS (CD_CONVENIO INT, NR_BANCO VARCHAR(3), NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO INT); " &
        "INSERT INTO SEL_FINANCEIRO_BOLETOS_CONVENIOS VALUES (3, '254', 0); " &
        "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER (CD_LANCAMENTO INT, CD_NOTA_FATURAMENTO INT, CD_CLIENTE INT, NR_DOCUMENTO INT); " &
        "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER VALUES (700, NULL, 5, 700), (701, NULL, 6, 701); " &
        "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO INT, NR_PARCELA INT, NR_NOSSO_NUMERO BIGINT, CD_CONVENIO INT, " &
        "VL_SALDO NUMERIC(15,2), VL_PARCELA_ORIGINAL_TITULO_AGRUPADO NUMERIC(15,2), X_BOLETO_AGRUPADO BOOLEAN, X_BAIXADO BOOLEAN); " &
        "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS VALUES (700, 1, 123, 3, 0, 50, FALSE, TRUE), (701, 1, 456, 3, 80, NULL, FALSE, FALSE); " &
        "CREATE TABLE TMP_FINANCEIRO_BOLETOS_RETORNO (ORDEM SERIAL, VL_PARCELA_ORIGINAL_TITULO_AGRUPADO NUMERIC(15,2), CD_LANCAMENTO INT, " &
        "X_BOLETO_AGRUPADO INT, NR_PARCELA INT, CD_NOTA_FATURAMENTO INT, CD_CLIENTE INT, CD_USUARIO INT, CD_RETORNO_BANCO INT, " &
        "NR_DOCUMENTO BIGINT, DS_IDENTIFICACAO_TITULO VARCHAR(60), NR_NOSSO_NUMERO VARCHAR(20), DT_VENCIMENTO TIMESTAMP, DT_CREDITO TIMESTAMP, " &
        "VL_DESPESAS NUMERIC(15,2), VL_TITULO NUMERIC(15,2), VL_PAGO NUMERIC(15,2), VL_DESCONTO NUMERIC(15,2), VL_JURO NUMERIC(15,2), " &
        "VL_SALDO NUMERIC(15,2), X_LOCALIZADO INT, DS_IDENTIFICACAO_OCORRENCIA VARCHAR(100), DS_MOTIVO_OCORRENCIA_HUM VARCHAR(100), " &
        "DS_MOTIVO_OCORRENCIA_DOIS VARCHAR(100), DS_MOTIVO_OCORRENCIA_TRES VARCHAR(100), DS_MOTIVO_OCORRENCIA_QUATRO VARCHAR(100), " &
        "DS_MOTIVO_OCORRENCIA_CINCO VARCHAR(100), X_BAIXADO INT); " &
        "CREATE TABLE TBL_FINANCEIRO_BOLETOS_OCORRENCIAS (NR_BANCO INT, CD_OCORRENCIA VARCHAR(10), DS_OCORRENCIA VARCHAR(60))"

    ''' <summary>
    ''' The header of bank 254 and a detail line for each entry code: occurrence "06", zero dates and zero amounts, the
    ''' code in columns 40-45 and installment 1 in columns 46-51.
    ''' </summary>
    Private Shared Function Arquivo(ParamArray Lancamentos As String()) As String()
        Dim Linhas As New List(Of String) From {("02RETORNO" & Space(67) & "254AUTBANK").PadRight(400)}
        For Each Lancamento In Lancamentos
            Dim Texto As Char() = New String(" "c, 400).ToCharArray()
            Dim Campos As Object() = {1, "1", 40, Lancamento.PadLeft(6, "0"c) & "000001", 109, "06", 111, "000000", 147, "000000",
                                      153, New String("0"c, 140), 296, "000000"}
            For i As Integer = 0 To Campos.Length - 1 Step 2
                CStr(Campos(i + 1)).CopyTo(0, Texto, CInt(Campos(i)) - 1, CStr(Campos(i + 1)).Length)
            Next
            Linhas.Add(New String(Texto))
        Next
        Return Linhas.ToArray()
    End Function

    ''' <summary>Has the screen's reader Leitor read the lines for agreement 3; gives the staged rows in file order as Colunas.</summary>
    Private Shared Function Importar(Esquema As String, Leitor As String, Colunas As String, Linhas As String()) As String()
        Dim Caminho = Path.Combine(Path.GetTempPath(), Esquema & "_" & Guid.NewGuid().ToString("N") & ".ret")
        File.WriteAllLines(Caminho, Linhas)
        Dim Staged As String() = Nothing
        Try
            Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto,
                Sub()
                    Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                    Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Boletos_Arquivo_Retorno)()
                        Tela_Teste.Achar(Of TextBox)(Tela, "txt_Convenio").Text = "3"
                        GetType(frm_Financeiro_Boletos_Arquivo_Retorno).GetMethod(Leitor).Invoke(Tela, {Caminho})
                    End Using
                    Staged = Tela_Teste.Linhas("SELECT " & Colunas & " FROM TMP_FINANCEIRO_BOLETOS_RETORNO ORDER BY ORDEM")
                End Sub)
        Finally
            File.Delete(Caminho)
        End Try
        Return Staged
    End Function

    ''' <summary>
    ''' AutBank: title 700/1 (grouped original 50,00), then a slip of no title, then title 701/1 whose grouped original
    ''' is NULL. All three are staged; the slip of no title gets 0, not the 50,00 of the slip before it, and so does 701.
    ''' </summary>
    <Fact>
    Public Sub AutBank_nao_leva_o_original_agrupado_anterior_e_aceita_original_nulo()
        Dim Staged = Importar("autbank", "Ler_Retorno_AutBank",
            "CAST(CD_LANCAMENTO AS VARCHAR) || '|' || CAST(VL_PARCELA_ORIGINAL_TITULO_AGRUPADO AS VARCHAR)", Arquivo("700", "999", "701"))
        Assert.Equal({"700|50.00", "0|0.00", "701|0.00"}, Staged)
    End Sub

    ''' <summary>
    ''' Santander: title 700/1, already written off, then a slip of no title. The slip of no title is staged as not
    ''' written off and with grouped original 0, not with the values of title 700.
    ''' </summary>
    <Fact>
    Public Sub Santander_nao_marca_como_baixado_o_boleto_sem_titulo_apos_um_baixado()
        Dim Staged = Importar("santander", "Ler_Retorno_Santander",
            "CAST(CD_LANCAMENTO AS VARCHAR) || '|' || CAST(X_BAIXADO AS VARCHAR) || '|' || CAST(VL_PARCELA_ORIGINAL_TITULO_AGRUPADO AS VARCHAR)",
            Arquivo("700", "999"))
        Assert.Equal({"700|1|50.00", "0|0|0.00"}, Staged)
    End Sub

End Class
