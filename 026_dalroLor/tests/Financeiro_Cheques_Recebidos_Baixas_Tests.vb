Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The received cheques write-off screen (frm_Financeiro_Cheques_Recebidos_Baixas) as its designer builds it, in
''' pt-BR, with the main window built, for company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of each test.
''' </summary>
Public Class Financeiro_Cheques_Recebidos_Baixas_Tests

    ''' <summary>SQL Server's dialect for PostgreSQL: Sem_Dialeto, and CONVERT(DATETIME, 'x', 102) as a cast.</summary>
    Private Shared Function Traducao(Sql As String) As String
        Return Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "CONVERT\(DATETIME, ?('[^']*'), 102\)", "CAST($1 AS TIMESTAMP)", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' The search is filled with the final document 150, the final issue date 31/03/2026 (initial boxes empty) and the
    ''' branch list "1;": of branch 1's cheques 100 (10/03), 200 (10/03) and 120 (05/04) and branch 2's cheque 100,
    ''' only the first is listed for the write-off.
    ''' </summary>
    <Fact>
    Public Sub Pesquisa_so_com_documento_e_data_finais_e_lista_de_filiais_com_separador_sobrando()
        Dim Listados As String() = Nothing
        Tela_Teste.Na_Filial("cheques_baixas_pesquisa",
            "CREATE TABLE SEL_FINANCEIRO_CHEQUES_RECEBIDOS (CD_LANCAMENTO INT, CD_CLIENTE INT, CD_EMPRESA INT, CD_FILIAL INT, DS_CLIENTE VARCHAR(40), " &
                "DT_EMISSAO TIMESTAMP, DT_BOMPARA TIMESTAMP, NR_DOCUMENTO INT, CD_CONTA_CORRENTE INT, DS_CONTA_CORRENTE VARCHAR(40), " &
                "VL_CHEQUE NUMERIC(14,2), DS_OBS VARCHAR(40), X_BAIXADO INT); " &
            "INSERT INTO SEL_FINANCEIRO_CHEQUES_RECEBIDOS VALUES " &
                "(10, 7, 1, 1, 'ANA', '2026-03-10', '2026-04-10', 100, NULL, NULL, 50, NULL, 0), " &
                "(11, 7, 1, 1, 'ANA', '2026-03-10', '2026-04-10', 200, NULL, NULL, 50, NULL, 0), " &
                "(12, 7, 1, 1, 'ANA', '2026-04-05', '2026-04-10', 120, NULL, NULL, 50, NULL, 0), " &
                "(13, 7, 1, 2, 'ANA', '2026-03-10', '2026-04-10', 100, NULL, NULL, 50, NULL, 0); " &
            "CREATE TABLE TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR (CD_LANCAMENTO INT, CD_ENTIDADE INT, CD_USUARIO INT, CD_EMPRESA INT, " &
                "CD_FILIAL INT, DS_ENTIDADE VARCHAR(40), DT_EMISSAO TIMESTAMP, DT_BOMPARA TIMESTAMP, NR_DOCUMENTO INT, CD_CONTA_CORRENTE INT, " &
                "DS_CONTA_CORRENTE VARCHAR(40), VL_CHEQUE NUMERIC(14,2), DS_OBS VARCHAR(40), X_BAIXAR INT)",
            AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Cheques_Recebidos_Baixas)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_NrDocumento_Final").Text = "150"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "31/03/2026"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Filial").Text = "1;"
                    Tela.Carrega_Cheques()
                End Using
                Listados = Tela_Teste.Linhas("SELECT CD_LANCAMENTO FROM TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR WHERE CD_USUARIO = 1 ORDER BY 1")
            End Sub)
        Assert.Equal({"10"}, Listados)
    End Sub

    ''' <summary>
    ''' A user without per-account control types account codes in the source and entry boxes. Accounts 8 and 9 belong
    ''' to branch 5 and are flagged to show in all branches; 8 is company 1's and is taken, 9 is company 2's and is
    ''' refused in both boxes.
    ''' </summary>
    <Fact>
    Public Sub Conta_de_outra_empresa_exibida_em_todas_filiais_e_recusada()
        Dim Recusadas As New List(Of Boolean)
        Dim Mensagens = Tela_Teste.Na_Filial("cheques_baixas_conta_empresa",
            "CREATE TABLE SEL_FINANCEIRO_CONTA_CORRENTE (CD_CONTA_CORRENTE INT, DS_CONTA_CORRENTE VARCHAR(40), CD_CONTA_CTB INT, DS_CONTA VARCHAR(40), " &
                "X_ATIVO INT, CD_FILIAL INT, CD_EMPRESA INT, X_EXIBIR_TODAS_FILIAIS INT); " &
            "INSERT INTO SEL_FINANCEIRO_CONTA_CORRENTE VALUES (8, 'CAIXA MATRIZ', 101, 'CAIXA', 1, 5, 1, 1), (9, 'CAIXA OUTRA EMPRESA', 201, 'CAIXA', 1, 5, 2, 1)",
            AddressOf Traducao,
            Sub()
                Variaveis.Cod_Grupo_Usuario = ""
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Cheques_Recebidos_Baixas)()
                    Tela.CreateControl()
                    For Each Campo In {"txt_Conta_Corrente", "txt_Conta_Corrente_Entrada"}
                        Dim Conta = Tela_Teste.Achar(Of TextBox)(Tela, Campo)
                        Recusadas.Add(Tela_Teste.Sair_Do_Campo(Conta, "8"))
                        Recusadas.Add(Tela_Teste.Sair_Do_Campo(Conta, "9"))
                    Next
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({False, True, False, True}, Recusadas)
    End Sub

End Class
