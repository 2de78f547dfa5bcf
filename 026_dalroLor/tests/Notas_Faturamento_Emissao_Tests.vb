Imports System.Reflection
Imports dalroLor

''' <summary>
''' The invoice screen (frm_Notas_Faturamento) and its tax adjustment (frm_Notas_Faturamento_Ajuste), as a user
''' drives them, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated:
''' DBO., WITH (NOLOCK), the totals procedure). Each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Notas_Faturamento_Emissao_Tests

    Private Const Esquema As String = "notas_faturamento_emissao_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ' The program's modules open their data context on the login's "Empresarial" entry when they start,
                ' which Mono no longer finds once other tests have built screens: it is read again first.
                System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")
                Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(Funcoes).TypeHandle)
                Tela_Teste.Em_Esquema(Esquema, Tabelas,
                    Function(Sql) If(Sql.TrimStart().StartsWith("SP_TOTAL_NOTAS_FATURAMENTO"), "SELECT 1",
                                     Tela_Teste.Sem_Dialeto(Sql)),
                    Sub()
                        Variaveis.Codigo_Filial = 1
                        Variaveis.Codigo_Usuario = 1
                        Acao()
                    End Sub)
            End Sub)
    End Function

    ''' <summary>
    ''' Company type 5, invoice 5 with two items at guide price 100 (10 and 5 units), branch and client in one state:
    ''' the ICMS note gives the base of both items, 1500, and its 12%, 180.
    ''' </summary>
    <Fact>
    Public Sub Mensagem_de_pauta_soma_as_bases_de_todos_os_itens()
        Dim Observacao As String = Nothing
        Com_Banco("CREATE TABLE TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO INT, NR_QUANTIDADE NUMERIC, VL_UNITARIO_PAUTA_FILIAL NUMERIC, VL_UNITARIO_PAUTA_ENTIDADE NUMERIC); " &
                  "INSERT INTO TBL_NOTAS_FATURAMENTO_ITENS VALUES (5, 10, 100, 100), (5, 5, 100, 100); " &
                  "CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_FILIAL INT, CD_ENTIDADE INT); INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 100); " &
                  "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, CD_CIDADE INT); INSERT INTO TBL_ENTIDADES VALUES (100, 1), (200, 1); " &
                  "CREATE TABLE TBL_ENDERECO_CIDADES (CD_CIDADE INT, DS_UF VARCHAR(2)); INSERT INTO TBL_ENDERECO_CIDADES VALUES (1, 'PR')",
            Sub()
                Using Tela As New frm_Notas_Faturamento
                    GetType(frm_Notas_Faturamento).GetField("Cod_Tipo_Empresa", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, 5L)
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "5"
                    Achar(Of TextBox)(Tela, "ed_Filial").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "200"
                    Levantar(Achar(Of Button)(Tela, "btn_Mensagem_ICMS_TRR"), "OnClick", EventArgs.Empty)
                    Observacao = Achar(Of TextBox)(Tela, "txt_OBS").Text
                End Using
            End Sub)
        Assert.Equal("BASE DE CALCULO ORIGEM R$ " & Format(1500.0, "Standard") & " - ICMS " & Format(180.0, "Standard"), Observacao)
    End Sub

    ''' <summary>
    ''' The adjustment opened from the service invoice screen (invoice 5, one service with 3,00 of retained ISS): a value of
    ''' 10 typed and confirmed with Enter adjusts that service's retained ISS, as the Executar button does.
    ''' </summary>
    <Fact>
    Public Sub Ajuste_de_nota_de_servico_confirmado_com_Enter_ajusta_o_servico()
        Dim Ajuste As Object = Nothing
        Com_Banco("CREATE TABLE TBL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO INT, CD_ITEM INT, VL_ISS_RETIDO NUMERIC, VL_TOTAL NUMERIC, VL_AJUSTE_ISS_RETIDO NUMERIC); " &
                  "INSERT INTO TBL_NOTAS_FATURAMENTO_SERVICOS VALUES (5, 1, 3, 100, 0)",
            Sub()
                Dim Forms = Tela_Teste.Formularios()
                Dim Servicos As PropertyInfo = Forms.GetType().GetProperty("frm_Notas_Faturamento_NFSe")
                Achar(Of Label)(CType(Servicos.GetValue(Forms), Form), "lbl_Cod").Text = "5"
                Variaveis.frm_Nome = "frm_Notas_Faturamento_NFSe"
                Try
                    Using Tela As New frm_Notas_Faturamento_Ajuste
                        Dim Impostos = Achar(Of ComboBox)(Tela, "cmb_Impotos")
                        Impostos.Items.Add("VL. ISS RETIDO")
                        Impostos.SelectedIndex = 0
                        Dim Valor = Achar(Of TextBox)(Tela, "txt_Valor")
                        Valor.Text = "10"
                        Levantar(Valor, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                    End Using
                    Ajuste = ConexaoBd.CnBanco.Execute("SELECT VL_AJUSTE_ISS_RETIDO FROM TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_ITEM = 1").Fields(0).Value
                Finally
                    Variaveis.frm_Nome = ""
                    Servicos.SetValue(Forms, Nothing)
                End Try
            End Sub)
        Assert.Equal(10D, CDec(Ajuste))
    End Sub

End Class
