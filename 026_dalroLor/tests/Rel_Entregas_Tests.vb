Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The delivery report (frm_Rel_Entregas) as it fills the report's table with the deliveries its filters pick, against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK),
''' CONVERT(DATETIME, ..., 102)). No report model is chosen, so no report opens; each message box is answered by closing it.
''' </summary>
Public Class Rel_Entregas_Tests

    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), " WITH \(NOLOCK\)", "", RegexOptions.IgnoreCase)
        Return Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)")
    End Function

    ''' <summary>
    ''' Deliveries 1 (company 1) and 2 (company 2) were issued in March 2026, delivery 3 (company 2) in May. The report for
    ''' March with companies "1;2" holds deliveries 1 and 2: the second company does not bring in May's delivery.
    ''' </summary>
    <Fact>
    Public Sub Segunda_empresa_da_lista_segue_o_filtro_de_data()
        Dim Entregas As String() = Nothing
        Tela_Teste.Na_Filial("rel_entregas",
            "CREATE TABLE SEL_RELATORIO_ENTREGA (CD_MOTORISTA INT, MOTORISTA VARCHAR(40), CD_VEICULO INT, VEICULO VARCHAR(40), DT_PREVISAO_ENTREGA TIMESTAMP, " &
            "NR_DOCUMENTO INT, DS_ENDERECO VARCHAR(60), NR_TELEFONE VARCHAR(20), CD_CIDADE INT, DS_CIDADE VARCHAR(40), DS_OBS_ITEM VARCHAR(60), DS_OBS VARCHAR(60), " &
            "CD_CLIENTE INT, CLIENTE VARCHAR(40), DS_OBS_ITEM_ENTREGA VARCHAR(60), CD_LANCAMENTO INT, CD_ITEM INT, CD_MATERIAL INT, DS_MATERIAL VARCHAR(40), " &
            "NR_QUANTIDADE NUMERIC(12,2), NR_QUANTIDADE_VENDA NUMERIC(12,2), NR_QUANTIDADE_ENTREGUE NUMERIC(12,2), NR_QUANTIDADE_TRANSITO NUMERIC(12,2), " &
            "SALDO NUMERIC(12,2), NR_QUANTIDADE_DISPONIVEL_CARGA NUMERIC(12,2), STATUS_ENTREGA_ITEM INT, CD_FILIAL INT, CD_EMPRESA INT, CD_PONTO_RETIRADA INT, " &
            "DS_PONTO_RETIRADA VARCHAR(40), DT_EMISSAO TIMESTAMP, NR_QUANTIDADE_DEVOLVIDO NUMERIC(12,2)); " &
            "CREATE TABLE TMP_RELATORIO_ENTREGA (LIKE SEL_RELATORIO_ENTREGA); ALTER TABLE TMP_RELATORIO_ENTREGA ADD CD_USUARIO INT; " &
            "INSERT INTO SEL_RELATORIO_ENTREGA (CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, DT_EMISSAO) VALUES " &
            "(1, 1, 1, 1, '2026-03-10'), (2, 1, 2, 1, '2026-03-15'), (3, 1, 2, 1, '2026-05-04')",
            AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Rel_Entregas)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DataInicial").Text = "01/03/2026"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DataFinal").Text = "31/03/2026"
                    Tela_Teste.Achar(Of TextBox)(Tela, "ed_Empresa").Text = "1;2"
                    GetType(frm_Rel_Entregas).GetMethod("Relatorio", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                End Using
                Entregas = Tela_Teste.Linhas("SELECT CD_LANCAMENTO FROM TMP_RELATORIO_ENTREGA WHERE CD_USUARIO = 1 ORDER BY CD_LANCAMENTO")
            End Sub)
        Assert.Equal({"1", "2"}, Entregas)
    End Sub

End Class
