Imports System.Reflection
Imports dalroLor

''' <summary>
''' The stock-nature screen (frm_CME) as its designer builds it, not shown, with the main window built; where it reads
''' or writes data, on a schema of this test in the PostgreSQL test database (SQL Server's dialect translated). Each
''' message box is read and closed, which is no "No".
''' </summary>
Public Class CME_Tests

    ''' <summary>
    ''' Nature 1 is still used by a note, so its delete is refused: its change history stays, as the nature does.
    ''' </summary>
    <Fact>
    Public Sub Exclusao_recusada_mantem_o_historico_da_natureza()
        Dim Historico As String() = Nothing
        Tela_Teste.Na_Filial("cme_exclusao",
            "CREATE TABLE TBL_CME (CD_CME INT PRIMARY KEY, DS_CME VARCHAR(60)); " &
            "CREATE TABLE TBL_CME_LOG (CD_CME INT, DS_LOG VARCHAR(60)); " &
            "CREATE TABLE TBL_NOTAS (CD_NOTA INT, CD_CME INT REFERENCES TBL_CME (CD_CME)); " &
            "INSERT INTO TBL_CME VALUES (1, 'VENDA'); INSERT INTO TBL_CME_LOG VALUES (1, 'INCLUSAO'); INSERT INTO TBL_NOTAS VALUES (10, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_CME)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Codigo").Text = "1"
                    CType(GetType(frm_CME).GetProperty("btn_Excluir", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela), ToolStripItem).Enabled = True
                    Tela_Teste.Chamar(Tela, "Excluir")
                End Using
                Historico = Tela_Teste.Linhas("SELECT DS_LOG FROM TBL_CME_LOG WHERE CD_CME = 1")
            End Sub)
        Assert.Equal({"INCLUSAO"}, Historico)
    End Sub

    ''' <summary>
    ''' Text pasted into the presumed-credit code box is marked as not found; leaving the box raises no error.
    ''' </summary>
    <Fact>
    Public Sub Texto_colado_no_credito_presumido_e_marcado_sem_erro()
        Dim Erro As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Dim Erros = Tela_Teste.Principal_Sem_Login()
                Using Tela = Tela_Teste.Desenhada(Of frm_CME)()
                    Dim Campo = Tela_Teste.Achar(Of TextBox)(Tela, "txtCreditoPresumido")
                    Tela_Teste.Sair_Do_Campo(Campo, "ABC")
                    Erro = Erros.GetError(Campo)
                End Using
                Tela_Teste.Definir_Principal(Nothing)
            End Sub)
        Assert.Equal("Código não encontrado", Erro)
    End Sub

    ''' <summary>
    ''' Rebuilding the issued notes' stock: the incoming note's stock procedure fails, so the rebuild is not reported as
    ''' done.
    ''' </summary>
    <Fact>
    Public Sub Recalculo_com_falha_nas_notas_de_entrada_nao_anuncia_sucesso()
        Dim Mensagens As List(Of String) = Nothing
        Dim Colunas = "CD_STATUS INT, CD_CME INT, CD_EMPRESA INT, CD_NOTA INT, CD_ID INT, DT_EMISSAO TIMESTAMP, CD_FILIAL INT, CD_MATERIAL INT"
        Mensagens = Tela_Teste.Na_Filial("cme_recalculo",
            "CREATE TABLE TBL_MATERIAIS_KARDEX_CUSTO (CD_ORIGEM INT); CREATE TABLE TBL_MATERIAIS_KARDEX_ESTOQUE (CD_ORIGEM INT); " &
            "CREATE TABLE TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES (CD_ORIGEM INT); " &
            "CREATE TABLE SEL_CALCULA_ESTOQUE_NOTAS_EMITIDAS_SAIDAS (" & Colunas & "); " &
            "CREATE TABLE SEL_CALCULA_ESTOQUE_NOTAS_EMITIDAS_ENTRADAS (" & Colunas & "); " &
            "INSERT INTO SEL_CALCULA_ESTOQUE_NOTAS_EMITIDAS_ENTRADAS VALUES (2, 5, 1, 7, 1, '2025-01-02', 1, 3)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_CME)()
                    Tela_Teste.Chamar(Tela, "Recalcula_Estoque_Notas_Emitidas_Saidas", False)
                End Using
            End Sub)
        Assert.DoesNotContain(Mensagens, Function(m) m IsNot Nothing AndAlso m.StartsWith("Movimentação das Tabelas do Estoque Gerada com Sucesso."))
    End Sub

    ''' <summary>
    ''' With the NFS-e API list (UtilizaApi 3), code 12 is not in that list though the ISS table holds it: the box keeps
    ''' its "not found" mark and takes no description from the table.
    ''' </summary>
    <Fact>
    Public Sub Situacao_ISS_fora_da_lista_da_API_fica_marcada()
        Dim Erro As String = Nothing
        Dim Descricao As String = Nothing
        Tela_Teste.Na_Filial("cme_iss",
            "CREATE TABLE TBL_MATERIAIS_SITTRIBUTARIA_ISS (CD_SITTRIBUTARIA_ISS INT, DS_SITTRIBUTARIA_ISS VARCHAR(60)); " &
            "INSERT INTO TBL_MATERIAIS_SITTRIBUTARIA_ISS VALUES (12, 'OUTRA SITUACAO')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_CME)()
                    Dim Configuracao = GetType(frm_CME).GetField("_configuracaoNfse", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Dim Nfse = Activator.CreateInstance(Configuracao.FieldType)
                    Nfse.GetType().GetProperty("UtilizaApi").SetValue(Nfse, 3)
                    Configuracao.SetValue(Tela, Nfse)
                    Dim Campo = Tela_Teste.Achar(Of TextBox)(Tela, "txt_SitTributaria_ISS")
                    Tela_Teste.Sair_Do_Campo(Campo, "12")
                    Erro = Tela_Teste.Erros_Principal().GetError(Campo)
                    Descricao = Tela_Teste.Achar(Of Label)(Tela, "lbl_SitTributaria_ISS").Text
                End Using
            End Sub)
        Assert.Equal("Nenhuma Situação Tributária com este Código.", Erro)
        Assert.NotEqual("OUTRA SITUACAO", Descricao)
    End Sub

End Class
