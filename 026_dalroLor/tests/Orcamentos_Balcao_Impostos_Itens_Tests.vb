Imports System.Reflection
Imports dalroLor

''' <summary>
''' The counter quote screen (frm_Orcamentos_Balcao), against a schema of this test in the PostgreSQL test database
''' (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box is answered by closing it.
''' </summary>
Public Class Orcamentos_Balcao_Impostos_Itens_Tests

    Private Const Esquema As String = "orcamentos_balcao_impostos_itens_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto, Acao)
    End Function

    ''' <summary>
    ''' An earlier service left a CSLL rate of 5; the next service's CME withholds INSS and CSLL, but the company has no
    ''' INSS rate, so the lookup stops with an error: no rate of the earlier service is left for the new one.
    ''' </summary>
    <Fact>
    Public Sub Servico_com_aliquota_incompleta_nao_herda_csll_do_servico_anterior()
        Dim Csll As Object = Nothing
        Com_Banco("CREATE TABLE TBL_CME (CD_CME INT, X_CSLL BOOLEAN, X_INSS BOOLEAN, X_IRRF BOOLEAN); " &
                  "INSERT INTO TBL_CME VALUES (1, TRUE, TRUE, FALSE); " &
                  "CREATE TABLE TBL_IMPOSTOS (CD_EMPRESA INT, PR_INSS_SERVICO NUMERIC, PR_IRRF_SERVICO NUMERIC, PR_CSSL_SERVICO NUMERIC); " &
                  "INSERT INTO TBL_IMPOSTOS VALUES (1, NULL, 1.5, 1); " &
                  "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, DS_REGRA_OBS_IMPOSTOS_SERVICOS VARCHAR(100), PR_INSS NUMERIC, PR_IRRF NUMERIC)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Orcamentos_Balcao)()
                    Dim Aliquota = GetType(frm_Orcamentos_Balcao).GetField("Aliquota_CSLL", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Aliquota.SetValue(Tela, "5")
                    GetType(frm_Orcamentos_Balcao).GetMethod("Get_Aliquota_Impostos", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {"1", "7"})
                    Csll = Aliquota.GetValue(Tela)
                End Using
            End Sub)
        Assert.Equal(0.0, CDbl(Csll))
    End Sub

End Class
