Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The boleto remittance screen (frm_Financeiro_Boletos_Arquivo_Remessa) as its designer builds it, with the main
''' window built, for company 1, branch 1 and user 1, on a schema of each test; where a file is written, the save dialog
''' is answered with a file in a folder of its own.
''' </summary>
Public Class Financeiro_Boletos_Arquivo_Remessa_Tests

    ''' <summary>SQL Server's dialect for PostgreSQL: Sem_Dialeto, ISNULL as COALESCE and GETDATE() as NOW().</summary>
    Private Shared Function Traducao(Sql As String) As String
        Return Replace(Replace(Tela_Teste.Sem_Dialeto(Sql), "ISNULL(", "COALESCE(", Compare:=CompareMethod.Text), "GETDATE()", "NOW()", Compare:=CompareMethod.Text)
    End Function

    ''' <summary>
    ''' User 1 has staged customer 5, whose advances in company 1 leave 500,00 - 119,50 = 380,50; user 2 has staged
    ''' the same customer with 99,00, the balance of another company. Working out user 1's advances writes 380,50 on
    ''' user 1's row and leaves user 2's row at 99,00.
    ''' </summary>
    <Fact>
    Public Sub O_adiantamento_de_um_usuario_nao_muda_a_remessa_de_outro_usuario()
        Dim Valores As String() = Nothing
        Tela_Teste.Na_Filial("remessa_adiantamento",
            "CREATE TABLE TMP_FINANCEIRO_BOLETOS_REMESSA (CD_USUARIO INT, CD_ENTIDADE INT, VL_ADIANTAMENTO NUMERIC(15,2)); " &
            "INSERT INTO TMP_FINANCEIRO_BOLETOS_REMESSA VALUES (1, 5, 0), (2, 5, 99); " &
            "CREATE TABLE TBL_ENTIDADES_ADIANTAMENTOS (CD_EMPRESA INT, CD_ENTIDADE INT, X_ADTO_CLIENTE INT, VL_ENTRADA NUMERIC(15,2), VL_SAIDA NUMERIC(15,2)); " &
            "INSERT INTO TBL_ENTIDADES_ADIANTAMENTOS VALUES (1, 5, 1, 500, 0), (1, 5, 1, 0, 119.5), (2, 5, 1, 99, 0)",
            AddressOf Traducao,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Boletos_Arquivo_Remessa)()
                    Tela_Teste.Chamar(Tela, "Atualiza_Valor_Adiantamento")
                End Using
                Valores = Tela_Teste.Linhas("SELECT CAST(VL_ADIANTAMENTO AS VARCHAR) FROM TMP_FINANCEIRO_BOLETOS_REMESSA ORDER BY CD_USUARIO")
            End Sub)
        Assert.Equal({"380.50", "99.00"}, Valores)
    End Sub

    ''' <summary>
    ''' Mercantil, agreement 7 (remittance number 41) with no row in the agreement view: the user is told there is
    ''' nothing to generate, and no file is left, the remittance number stays 41 and no success is reported.
    ''' </summary>
    <Fact>
    Public Sub Mercantil_sem_convenio_nao_gera_nem_avanca_a_remessa()
        Dim Pasta = Path.Combine(Path.GetTempPath(), "mercantil_remessa_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Pasta)
        Dim Arquivo = Path.Combine(Pasta, "remessa.txt")
        Dim Remessa As String() = Nothing
        Try
            Dim Mostradas = Na_Filial_Salvando_Em(Arquivo, "mercantil_sem_convenio",
                "CREATE TABLE TBL_FINANCEIRO_BOLETOS_CONVENIOS (CD_CONVENIO INT, DS_CAMINHO_REMESSA VARCHAR(200), NR_REMESSA INT); " &
                "INSERT INTO TBL_FINANCEIRO_BOLETOS_CONVENIOS VALUES (7, '" & Pasta & "', 41); " &
                "CREATE TABLE SRE_FINANCEIRO_BOLETOS_CONVENIO (CD_CONVENIO INT)",
                Sub()
                    Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Boletos_Arquivo_Remessa)()
                        Tela_Teste.Achar(Of TextBox)(Tela, "txt_Convenio").Text = "7"
                        Tela_Teste.Chamar(Tela, "Gera_Arquivo_Mercantil")
                    End Using
                    Remessa = Tela_Teste.Linhas("SELECT NR_REMESSA FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = 7")
                End Sub)
            Assert.Equal({"Nenhum Boleto à Gerar."}, Mostradas.ToArray())
            Assert.Equal({"41"}, Remessa)
            Assert.False(File.Exists(Arquivo))
        Finally
            Directory.Delete(Pasta, True)
        End Try
    End Sub

    ''' <summary>
    ''' Itau, agreement 5 (remittance number 41) with no row in the agreement view and title 700/1 ticked: the user is
    ''' told there is nothing to generate, and no file is left, the remittance number stays 41 and the title is not
    ''' marked as sent.
    ''' </summary>
    <Fact>
    Public Sub Itau_sem_convenio_nao_deixa_arquivo_nem_marca_titulos()
        Dim Pasta = Path.Combine(Path.GetTempPath(), "itau_remessa_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Pasta)
        Dim Arquivo = Path.Combine(Pasta, "remessa.txt")
        Dim Remessa As String() = Nothing, Gerou As String() = Nothing
        Try
            Dim Mostradas = Na_Filial_Salvando_Em(Arquivo, "itau_sem_convenio",
                "CREATE TABLE TBL_FINANCEIRO_BOLETOS_CONVENIOS (CD_CONVENIO INT, DS_CAMINHO_REMESSA VARCHAR(200), NR_REMESSA INT); " &
                "INSERT INTO TBL_FINANCEIRO_BOLETOS_CONVENIOS VALUES (5, '" & Pasta & "', 41); " &
                "CREATE TABLE SRE_FINANCEIRO_BOLETOS_CONVENIO (CD_CONVENIO INT); " &
                "CREATE TABLE TMP_FINANCEIRO_BOLETOS_REMESSA (CD_USUARIO INT, CD_LANCAMENTO INT, NR_PARCELA INT, X_BAIXAR INT); " &
                "INSERT INTO TMP_FINANCEIRO_BOLETOS_REMESSA VALUES (1, 700, 1, 1); " &
                "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO INT, NR_PARCELA INT, X_GEROU_REMESSA INT, " &
                "CD_USUARIO_GEROU_REMESSA INT, DT_GERACAO_REMESSA TIMESTAMP); " &
                "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS VALUES (700, 1, 0, NULL, NULL)",
                Sub()
                    Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Boletos_Arquivo_Remessa)()
                        Tela_Teste.Achar(Of TextBox)(Tela, "txt_Convenio").Text = "5"
                        Tela_Teste.Chamar(Tela, "Gera_Arquivo_Itau")
                    End Using
                    Remessa = Tela_Teste.Linhas("SELECT NR_REMESSA FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS")
                    Gerou = Tela_Teste.Linhas("SELECT X_GEROU_REMESSA FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")
                End Sub)
            Assert.Equal({"Nenhum Boleto à Gerar."}, Mostradas.ToArray())
            Assert.Equal({"41"}, Remessa)
            Assert.Equal({"0"}, Gerou)
            Assert.False(File.Exists(Arquivo))
        Finally
            Directory.Delete(Pasta, True)
        End Try
    End Sub

    ''' <summary>
    ''' Banco do Nordeste, agreement 9 (remittance number 41) with no row in the agreement view and title 700/1 ticked: the
    ''' user is told there is nothing to generate, and no file is left, the remittance number stays 41 and the title is not
    ''' marked as sent.
    ''' </summary>
    <Fact>
    Public Sub Nordeste_sem_convenio_nao_deixa_arquivo_nem_marca_titulos()
        Dim Pasta = Path.Combine(Path.GetTempPath(), "nordeste_remessa_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Pasta)
        Dim Arquivo = Path.Combine(Pasta, "remessa.txt")
        Dim Remessa As String() = Nothing, Gerou As String() = Nothing
        Try
            Dim Mostradas = Na_Filial_Salvando_Em(Arquivo, "nordeste_sem_convenio",
                "CREATE TABLE TBL_FINANCEIRO_BOLETOS_CONVENIOS (CD_CONVENIO INT, DS_CAMINHO_REMESSA VARCHAR(200), NR_REMESSA INT); " &
                "INSERT INTO TBL_FINANCEIRO_BOLETOS_CONVENIOS VALUES (9, '" & Pasta & "', 41); " &
                "CREATE TABLE SRE_FINANCEIRO_BOLETOS_CONVENIO (CD_CONVENIO INT); " &
                "CREATE TABLE TMP_FINANCEIRO_BOLETOS_REMESSA (CD_USUARIO INT, CD_LANCAMENTO INT, NR_PARCELA INT, X_BAIXAR INT); " &
                "INSERT INTO TMP_FINANCEIRO_BOLETOS_REMESSA VALUES (1, 700, 1, 1); " &
                "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO INT, NR_PARCELA INT, X_GEROU_REMESSA INT, " &
                "CD_USUARIO_GEROU_REMESSA INT, DT_GERACAO_REMESSA TIMESTAMP); " &
                "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS VALUES (700, 1, 0, NULL, NULL)",
                Sub()
                    Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Boletos_Arquivo_Remessa)()
                        Tela_Teste.Achar(Of TextBox)(Tela, "txt_Convenio").Text = "9"
                        Tela_Teste.Chamar(Tela, "Gera_Arquivo_BancoDoNordeste")
                    End Using
                    Remessa = Tela_Teste.Linhas("SELECT NR_REMESSA FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS")
                    Gerou = Tela_Teste.Linhas("SELECT X_GEROU_REMESSA FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")
                End Sub)
            Assert.Equal({"Nenhum Boleto à Gerar."}, Mostradas.ToArray())
            Assert.Equal({"41"}, Remessa)
            Assert.Equal({"0"}, Gerou)
            Assert.False(File.Exists(Arquivo))
        Finally
            Directory.Delete(Pasta, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sicoob CNAB 240, agreement 7 (remittance 41), with title 700/1 of 15.000.000,00 sent for write-off, its payer in
    ''' bairro CENTRO, then title 701/1 of 10.000.000,00 whose payer has no bairro: the file holds 8 records (file and
    ''' batch headers, P and Q of each title, batch and file trailers), the batch trailer counts 6 records, 2 titles
    ''' and 2.500.000.000 cents, and the second payer's bairro is left blank.
    ''' </summary>
    <Fact>
    Public Sub Sicoob_240_conta_os_registros_soma_acima_de_21_milhoes_e_nao_repete_o_bairro()
        Dim Pasta = Path.Combine(Path.GetTempPath(), "sicoob240_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Pasta)
        Dim Arquivo = Path.Combine(Pasta, "remessa.txt")
        Try
            Dim Mostradas = Na_Filial_Salvando_Em(Arquivo, "sicoob240",
                "CREATE TABLE TBL_FINANCEIRO_BOLETOS_CONVENIOS (CD_CONVENIO INT, DS_CAMINHO_REMESSA VARCHAR(200), NR_REMESSA INT, NR_CONVENIO_LIDER VARCHAR(20)); " &
                "INSERT INTO TBL_FINANCEIRO_BOLETOS_CONVENIOS VALUES (7, '" & Pasta & "', 41, ''); " &
                Tela_Teste.Tabela_Relatorio("SRE_FINANCEIRO_BOLETOS_CONVENIO", "CD_CONVENIO INT, NR_CPFCNPJ_FILIAL VARCHAR(18), NR_AGENCIA INT, " &
                    "NR_AGENCIA_DV VARCHAR(1), NR_CONTACORRENTE INT, NR_CONTACORRENTE_DV VARCHAR(1), DS_FILIAL, NR_REMESSA INT, NR_VERSAO_LAYOUT VARCHAR(3), " &
                    "PR_MULTA_BOLETO, PR_JUROS_BOLETO, NR_DIAS_PROTESTO INT, NR_DIAS_DESCONTO_BOLETO INT, NR_CARTEIRA INT, NR_CONTRATO_CAUCAO VARCHAR(10), " &
                    "X_GERANOSSONUMERO BOOLEAN, CD_COMANDO INT, CD_ESPECIE INT, DS_ACEITE VARCHAR(1), X_BANCO_EMITE_BOLETO BOOLEAN") &
                "INSERT INTO SRE_FINANCEIRO_BOLETOS_CONVENIO VALUES (7, '12.345.678/0001-90', 3069, '1', 12345, '6', 'FILIAL UM', 41, '081', " &
                    "0, 0, 0, 0, 1, NULL, FALSE, 1, 2, 'N', TRUE); " &
                Tela_Teste.Tabela_Relatorio("SRE_TMP_FINANCEIRO_BOLETOS_REMESSA", "CD_USUARIO INT, CD_LANCAMENTO INT, NR_PARCELA INT, NR_DOCUMENTO INT, " &
                    "PR_MULTA_BOLETO_ENTIDADE, PR_MULTA_BOLETO, PR_JUROS_BOLETO_ENTIDADE, NR_DIAS_PROTESTO_ENTIDADE, X_NEGATIVADO BOOLEAN, NR_DIAS_NEGATIVAR, " &
                    "NR_DIAS_DESCONTO_BOLETO, X_GERAR_OCORRENCIA_BAIXA BOOLEAN, X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO BOOLEAN, CD_COMANDO_BAIXA INT, " &
                    "CD_COMANDO_ALTERACAO_VENCIMENTO INT, CD_COMANDO INT, VL_PARCELA, VL_SALDO, DS_ACEITE, DT_EMISSAO, DT_VENCIMENTO, X_MOSTRAR_VALOR_MULTA BOOLEAN, " &
                    "NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO, PR_DESC_BOLETO, PR_DESC_BOLETO_CONTA_CORRENTE, DS_PROTESTAR, NR_CPFCNPJ_CLIENTE VARCHAR(18), DS_ENTIDADE, " &
                    "DS_ENDERECO_COBRANCA, DS_BAIRRO_COBRANCA, DS_CIDADE_COBRANCA, NR_CEP_COBRANCA VARCHAR(9), DS_UF_COBRANCA, DS_ENDERECO, NR_NUMERO VARCHAR(10), " &
                    "DS_LETRA, DS_COMPLEMENTO, DS_BAIRRO, NR_CEP VARCHAR(9), DS_CIDADE, DS_UF, CD_AVALISTA INT, NR_DIAS_NAO_RECEBER INT") &
                "INSERT INTO SRE_TMP_FINANCEIRO_BOLETOS_REMESSA VALUES " &
                    "(1, 700, 1, 700, 0, 0, 0, 0, NULL, NULL, 0, TRUE, FALSE, 2, 6, 1, 15000000, 15000000, 'N', '2025-03-01', '2025-04-01', FALSE, 0, 0, 0, 'N', " &
                    "'123.456.789-01', 'CLIENTE UM', NULL, NULL, NULL, NULL, NULL, 'RUA A', '10', NULL, NULL, 'CENTRO', '01310-100', 'SAO PAULO', 'SP', NULL, NULL), " &
                    "(1, 701, 1, 701, 0, 0, 0, 0, NULL, NULL, 0, FALSE, FALSE, 2, 6, 1, 10000000, 10000000, 'N', '2025-03-01', '2025-04-01', FALSE, 0, 0, 0, 'N', " &
                    "'987.654.321-00', 'CLIENTE DOIS', NULL, NULL, NULL, NULL, NULL, 'RUA B', '20', NULL, NULL, NULL, '01310-200', 'SAO PAULO', 'SP', NULL, NULL)",
                Sub()
                    ' The server's date is read on the program's connection entry, whose search path is public ("GETDATE ()" passes
                    ' the translation of GETDATE() as it is).
                    ConexaoBd.CnBanco.Execute("CREATE OR REPLACE FUNCTION public.GETDATE () RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'")
                    Try
                        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-BR")
                        Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Boletos_Arquivo_Remessa)()
                            Tela_Teste.Achar(Of TextBox)(Tela, "txt_Convenio").Text = "7"
                            Tela_Teste.Definir(Tela, "Cd_Convenio", "7")
                            Tela_Teste.Chamar(Tela, "GerarArquivoSicoob240")
                        End Using
                    Finally
                        ConexaoBd.CnBanco.Execute("DROP FUNCTION IF EXISTS public.GETDATE ()")
                    End Try
                End Sub)
            Dim Linhas = File.ReadAllLines(Arquivo)
            Assert.Equal({"Arquivo Gerado com Sucesso!"}, Mostradas.ToArray())
            Assert.Equal(8, Linhas.Length)
            Assert.Equal(Space(15), Linhas(5).Substring(113, 15))
            Assert.Equal("000006" & "000002" & "00000002500000000", Linhas(6).Substring(17, 29))
            Assert.Equal("000001" & "000008", Linhas(7).Substring(17, 12))
        Finally
            Directory.Delete(Pasta, True)
        End Try
    End Sub

    ''' <summary>
    ''' Tela_Teste.Na_Filial, but the save dialog the routine opens is answered with Arquivo (its Save button is
    ''' clicked); every message box is read and closed. Gives the texts of the boxes shown.
    ''' </summary>
    Private Shared Function Na_Filial_Salvando_Em(Arquivo As String, Esquema As String, Tabelas As String, Acao As Action) As List(Of String)
        Dim Mostradas As New List(Of String)
        Dim Falha As Exception = Nothing
        Dim Linha As New Thread(
            Sub()
                Using Relogio As New System.Windows.Forms.Timer With {.Interval = 20}
                    AddHandler Relogio.Tick,
                        Sub()
                            For Each Janela In Application.OpenForms.Cast(Of Form)().ToArray()
                                If Janela.GetType().Name = "MessageBoxForm" Then
                                    Mostradas.Add(CStr(Janela.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(Janela)))
                                    Janela.Close()
                                ElseIf Janela.Modal AndAlso Janela.Visible Then
                                    Dim Dialogo = TryCast(Campo(Janela, "owner"), FileDialog)
                                    If Dialogo IsNot Nothing Then
                                        CType(Campo(Dialogo, "fileNameComboBox"), ComboBox).Text = Arquivo
                                        CType(Campo(Dialogo, "openSaveButton"), Button).PerformClick()
                                    Else
                                        Mostradas.Add(Janela.Text)
                                        Janela.Close()
                                    End If
                                End If
                            Next
                        End Sub
                    Relogio.Start()
                    Try
                        Tela_Teste.Principal_Sem_Login()
                        System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")
                        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(Funcoes).TypeHandle)
                        Tela_Teste.Em_Esquema(Esquema, Tabelas, AddressOf Traducao,
                            Sub()
                                Variaveis.Codigo_Empresa = 1
                                Variaveis.Codigo_Filial = 1
                                Variaveis.Codigo_Usuario = 1
                                Acao()
                            End Sub)
                    Catch ex As Exception
                        Falha = ex
                    End Try
                End Using
            End Sub)
        Linha.SetApartmentState(ApartmentState.STA)
        Linha.Start()
        Linha.Join()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If Falha IsNot Nothing Then Throw New Exception(Falha.Message, Falha)
        Return Mostradas
    End Function

    ''' <summary>The non-public instance field Nome of Objeto, looked up along its base types; Nothing when none.</summary>
    Private Shared Function Campo(Objeto As Object, Nome As String) As Object
        Dim Tipo = Objeto.GetType()
        Do While Tipo IsNot Nothing
            Dim Achado = Tipo.GetField(Nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If Achado IsNot Nothing Then Return Achado.GetValue(Objeto)
            Tipo = Tipo.BaseType
        Loop
        Return Nothing
    End Function

End Class
