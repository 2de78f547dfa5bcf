Imports System.ComponentModel
Imports System.Reflection
Imports dalroLor

''' <summary>
''' The service invoice screen (frm_Notas_Faturamento_NFSe) against a schema of this test in the PostgreSQL test
''' database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class Notas_Faturamento_NFSe_Tests

    Private Const Esquema As String = "notas_faturamento_nfse_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto, Acao)
    End Function

    ''' <summary>
    ''' Company 1 makes accounting accounts itself and uses one account for the head office and its branches; client
    ''' 200 has no tax id, and the plan holds only another client's account, 5. No account is the client's: the
    ''' search gives none, so the advance settlement is not posted to account 5.
    ''' </summary>
    <Fact>
    Public Sub Cliente_sem_CNPJ_nao_recebe_a_conta_contabil_de_outro()
        Dim Conta As String = Nothing
        Com_Banco("CREATE TABLE TBL_EMPRESAS (CD_EMPRESA INT, X_GERA_CONTA_CTB_AUTOMATICA BOOLEAN, X_USA_CONTA_CTB_MATRIZ_FILIAL BOOLEAN); " &
                  "INSERT INTO TBL_EMPRESAS VALUES (1, TRUE, TRUE); " &
                  "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, NR_CPFCNPJ VARCHAR(20)); INSERT INTO TBL_ENTIDADES VALUES (200, ''); " &
                  "CREATE TABLE TBL_CONTABIL_PLANO_CONTAS (CD_CONTA INT, DS_CONTA VARCHAR(40), NR_CPFCNPJ VARCHAR(20), X_ATRIBUTO INT, CD_EMPRESA INT); " &
                  "INSERT INTO TBL_CONTABIL_PLANO_CONTAS VALUES (5, 'CLIENTE A', '12.345.678/0001-90', 1, 1)",
            Sub()
                Using Tela As New frm_Notas_Faturamento_NFSe
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "200"
                    Conta = CStr(GetType(frm_Notas_Faturamento_NFSe).GetMethod("Busca_Conta_Contabil", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing))
                End Using
            End Sub)
        Assert.Equal("", Conta)
    End Sub

    ''' <summary>
    ''' The user types purpose 5 (credit note), leaves the box, picks the third note kind (3, "Retorno") and later
    ''' passes through the purpose box again without changing it: the kind chosen stays, and it is what Gravar stores.
    ''' </summary>
    <Fact>
    Public Sub Tipo_de_finalidade_escolhido_fica_ao_passar_pelo_codigo_sem_muda_lo()
        Dim Tipo As Object = Nothing
        Com_Banco("SELECT 1",
            Sub()
                Using Tela As New frm_Notas_Faturamento_NFSe
                    Dim Finalidade = Achar(Of TextBox)(Tela, "txt_FinalidadeNFSe")
                    Dim Tipos = Achar(Of ComboBox)(Tela, "cmb_TipoNotaFinalidade")
                    Finalidade.Text = "5"
                    Finalidade.Modified = True
                    Levantar(Finalidade, "OnValidating", New CancelEventArgs)
                    Tipos.SelectedIndex = 2
                    Levantar(Finalidade, "OnValidating", New CancelEventArgs)
                    Tipo = Tipos.SelectedValue
                End Using
            End Sub)
        Assert.Equal(3, CInt(Tipo))
    End Sub

End Class
