Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The financial report (frm_Rel_Financeiro) as it fills its report tables: the advances by entity and the accounts payable.
''' Against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK),
''' ISNULL, CONVERT(DATETIME, ..., 102)). No report is chosen, so no report opens; each message box is answered by closing it.
''' </summary>
Public Class Rel_Financeiro_Tests

    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), " WITH \(NOLOCK\)", "", RegexOptions.IgnoreCase)
        Sql = Regex.Replace(Sql, "\bISNULL\(", "COALESCE(", RegexOptions.IgnoreCase)
        Return Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)")
    End Function

    ''' <summary>
    ''' CREATE TABLE Nome with the columns listed (comma-separated): DT_ columns are dates, DS_ columns text, CD_ columns
    ''' whole numbers and the others numbers with decimals.
    ''' </summary>
    Private Shared Function Tabela(Nome As String, Colunas As String) As String
        Dim Definicoes As New List(Of String)
        For Each Coluna In Colunas.Split(","c).Select(Function(c) c.Trim())
            If Coluna.StartsWith("DT_") Then
                Definicoes.Add(Coluna & " TIMESTAMP")
            ElseIf Coluna.StartsWith("DS_") Then
                Definicoes.Add(Coluna & " VARCHAR(60)")
            ElseIf Coluna.StartsWith("CD_") Then
                Definicoes.Add(Coluna & " INT")
            Else
                Definicoes.Add(Coluna & " NUMERIC(14,2)")
            End If
        Next
        Return "CREATE TABLE " & Nome & " (" & String.Join(", ", Definicoes) & "); "
    End Function

    ''' <summary>Runs Acao on a designer-built financial report, for user 1 in schema Esquema made by Tabelas.</summary>
    Private Shared Sub No_Relatorio(Esquema As String, Tabelas As String, Acao As Action(Of frm_Rel_Financeiro))
        Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Rel_Financeiro)()
                    Acao(Tela)
                End Using
            End Sub)
    End Sub

    Private Const Adiantamentos As String =
        "CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, VL_ENTRADA, VL_SAIDA, DT_LANCAMENTO, CD_LCTO_TRANSFERENCIA, DS_REFERENTE, " &
        "CD_CONTA_CORRENTE_ENTRADA, CD_LCTO_CP, NR_PARCELA, CD_ITEM, X_ADTO_FORNECEDOR, X_ADTO_CLIENTE, CD_LCTO_CR, CD_CONTA_CORRENTE_SAIDA"

    ''' <summary>The advances report for March 2026, company filter Empresas and the zero-balance choice Zerados.</summary>
    Private Shared Sub Relatorio_Adiantamentos(Tela As frm_Rel_Financeiro, Empresas As String, Zerados As Integer)
        Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtInicial").Text = "01/03/2026"
        Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "31/03/2026"
        Tela_Teste.Achar(Of TextBox)(Tela, "ed_Empresa").Text = Empresas
        Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Adiantamento_Superior_Zero").SelectedIndex = Zerados
        Tela_Teste.Chamar(Tela, "Adiantamentos")
    End Sub

    ''' <summary>
    ''' Entity 7 took advances of 100 in company 1 and 500 in company 2 in February 2026, and 50 in company 1 in March. The
    ''' advances report for March and company 1 lists the 50 with an opening balance of 100, company 1's alone.
    ''' </summary>
    <Fact>
    Public Sub Saldo_inicial_dos_adiantamentos_e_so_da_empresa_filtrada()
        Dim Linhas As String() = Nothing
        No_Relatorio("rel_fin_adto_empresa",
            Tabela("SRE_REL_ENTIDADES_ADIANTAMENTOS", "CD_ID, " & Adiantamentos) &
            Tabela("TMP_ENTIDADES_ADIANTAMENTOS", "CD_USUARIO, " & Adiantamentos & ", VL_SALDO_INICIAL") &
            "INSERT INTO SRE_REL_ENTIDADES_ADIANTAMENTOS (CD_ID, CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, VL_ENTRADA, VL_SAIDA, DT_LANCAMENTO) VALUES " &
            "(1, 7, 1, 1, 100, 0, '2026-02-10'), (2, 7, 2, 1, 500, 0, '2026-02-12'), (3, 7, 1, 1, 50, 0, '2026-03-05')",
            Sub(Tela)
                Relatorio_Adiantamentos(Tela, "1", 0)
                Linhas = Tela_Teste.Linhas("SELECT CAST(VL_ENTRADA AS INT) || ' ' || CAST(VL_SALDO_INICIAL AS INT) FROM TMP_ENTIDADES_ADIANTAMENTOS WHERE CD_USUARIO = 1")
            End Sub)
        Assert.Equal({"50 100"}, Linhas)
    End Sub

    ''' <summary>
    ''' Entity 7 took an advance of 300 in February 2026, then 500 in March and gave 500 back in March; entity 8 took 200 and
    ''' gave 200 back in March. The advances report for March that leaves out zero balances keeps entity 7, whose balance is
    ''' 300, and leaves out entity 8.
    ''' </summary>
    <Fact>
    Public Sub Adiantamento_com_saldo_anterior_nao_sai_com_os_zerados()
        Dim Entidades As String() = Nothing
        No_Relatorio("rel_fin_adto_zerados",
            Tabela("SRE_REL_ENTIDADES_ADIANTAMENTOS", "CD_ID, " & Adiantamentos) &
            Tabela("TMP_ENTIDADES_ADIANTAMENTOS", "CD_USUARIO, " & Adiantamentos & ", VL_SALDO_INICIAL") &
            "INSERT INTO SRE_REL_ENTIDADES_ADIANTAMENTOS (CD_ID, CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, VL_ENTRADA, VL_SAIDA, DT_LANCAMENTO) VALUES " &
            "(1, 7, 1, 1, 300, 0, '2026-02-10'), (2, 7, 1, 1, 500, 0, '2026-03-05'), (3, 7, 1, 1, 0, 500, '2026-03-20'), " &
            "(4, 8, 1, 1, 200, 0, '2026-03-06'), (5, 8, 1, 1, 0, 200, '2026-03-21')",
            Sub(Tela)
                Relatorio_Adiantamentos(Tela, "", 1)
                Entidades = Tela_Teste.Linhas("SELECT DISTINCT CD_ENTIDADE FROM TMP_ENTIDADES_ADIANTAMENTOS WHERE CD_USUARIO = 1")
            End Sub)
        Assert.Equal({"7"}, Entidades)
    End Sub

    ''' <summary>
    ''' Payable title 1 falls due on 10/03/2026. The accounts payable report for March by due date, with the exchange-rate box
    ''' left empty, lists title 1 with an exchange rate of 0.
    ''' </summary>
    <Fact>
    Public Sub Contas_a_pagar_sem_cotacao_lista_os_titulos()
        Dim Titulos As String() = Nothing
        Dim Colunas = "CD_LANCAMENTO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_REGIAO, DT_EMISSAO, " &
            "DT_VENCIMENTO, DT_LANCAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, VL_SALDO, CD_MOEDA, DS_MOEDA"
        No_Relatorio("rel_fin_apagar_cotacao",
            Tabela("SRE_FINANCEIRO_TITULOS_APAGAR", Colunas) &
            Tabela("TMP_FINANCEIRO_CONTAS_APAGAR", "CD_USUARIO, " & Colunas & ", DS_ORIGEM, VL_COTACAO") &
            "INSERT INTO SRE_FINANCEIRO_TITULOS_APAGAR (CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DT_EMISSAO, DT_VENCIMENTO, " &
            "VL_PARCELA, VL_SALDO) VALUES (1, 1, 1, 1, 40, '2026-02-20', '2026-03-10', 250, 250)",
            Sub(Tela)
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtInicial").Text = "01/03/2026"
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "31/03/2026"
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Data_Filtrar").SelectedIndex = 0
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Antecipar_Postergar_CR_CP").SelectedIndex = 0
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_Cotacao_Moeda").Text = ""
                Tela_Teste.Chamar(Tela, "Contas_APagar")
                Titulos = Tela_Teste.Linhas("SELECT CD_LANCAMENTO || ' ' || CAST(VL_COTACAO AS INT) FROM TMP_FINANCEIRO_CONTAS_APAGAR WHERE CD_USUARIO = 1")
            End Sub)
        Assert.Equal({"1 0"}, Titulos)
    End Sub

End Class
