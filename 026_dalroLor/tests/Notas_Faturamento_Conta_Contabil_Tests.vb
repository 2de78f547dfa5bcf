Imports System.Reflection
Imports dalroLor

''' <summary>
''' The invoice screen's look-up of a client's ledger account, driven against a schema of this test in the PostgreSQL test database
''' (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class Notas_Faturamento_Conta_Contabil_Tests

    Private Const Esquema As String = "notas_faturamento_conta_contabil_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto, Acao)
    End Function

    ''' <summary>
    ''' The company makes ledger accounts itself and matches them by the matrix's tax id; client 200 has no tax id and
    ''' client 100's account 9 is the only one: the invoice screen finds no account for client 200 (it found account 9,
    ''' so the advance was settled against another customer's account).
    ''' </summary>
    <Fact>
    Public Sub Conta_contabil_de_cliente_sem_CNPJ_nao_e_a_de_outro_cliente()
        Dim Conta As Object = Nothing
        Com_Banco("CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, NR_CPFCNPJ VARCHAR(20)); " &
                  "INSERT INTO TBL_ENTIDADES VALUES (100, '12345678000199'), (200, NULL); " &
                  "CREATE TABLE TBL_EMPRESAS (CD_EMPRESA INT, X_GERA_CONTA_CTB_AUTOMATICA INT, X_USA_CONTA_CTB_MATRIZ_FILIAL INT); " &
                  "INSERT INTO TBL_EMPRESAS VALUES (1, 1, 1); " &
                  "CREATE TABLE TBL_CONTABIL_PLANO_CONTAS (CD_CONTA INT, DS_CONTA VARCHAR(60), NR_CPFCNPJ VARCHAR(20), X_ATRIBUTO INT, CD_EMPRESA INT); " &
                  "INSERT INTO TBL_CONTABIL_PLANO_CONTAS VALUES (9, 'CLIENTE 100', '12345678000199', 1, 1)",
            Sub()
                ' The screen is not built: under Mono, building frm_Notas_Faturamento loses the "Empresarial" connection
                ' string for the rest of the run, and Notas_Faturamento_Emissao_Tests builds it.
                Dim Tela = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frm_Notas_Faturamento)), frm_Notas_Faturamento)
                GetType(frm_Notas_Faturamento).GetProperty("txt_Cliente", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, New TextBox With {.Text = "200"})
                Conta = GetType(frm_Notas_Faturamento).GetMethod("Busca_Conta_Contabil", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
            End Sub)
        Assert.Equal("", CStr(Conta))
    End Sub

End Class
