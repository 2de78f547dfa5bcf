Imports System.Globalization
Imports System.Threading
Imports dalroLor

''' <summary>
''' The stock-nature accounting screen (frm_CME_Contabilizacao) as its designer builds it, in pt-BR, with the main
''' window built on a schema of this test in the PostgreSQL test database (SQL Server's dialect translated). Each
''' message box is read and closed.
''' </summary>
Public Class CME_Contabilizacao_Tests

    ''' <summary>
    ''' "1,5" pasted into the purchase withheld COFINS account: the lookup's query fails and the error is shown, and
    ''' focus stays in the box instead of leaving it with an unchecked code.
    ''' </summary>
    <Fact>
    Public Sub Conta_colada_que_a_consulta_recusa_segura_o_foco()
        Dim Segurou As Boolean = False
        Tela_Teste.Na_Filial("cme_contabilizacao",
            "CREATE TABLE TBL_CONTABIL_TABELA_CONTABIL (CD_TABELA_CONTABIL INT, DS_TABELA_CONTABIL VARCHAR(60)); " &
            "INSERT INTO TBL_CONTABIL_TABELA_CONTABIL VALUES (1, 'COFINS RETIDO')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_CME_Contabilizacao)()
                    Segurou = Tela_Teste.Sair_Do_Campo(Tela_Teste.Achar(Of TextBox)(Tela, "txt_Compras_Retidos_COFINS"), "1,5")
                End Using
            End Sub)
        Assert.True(Segurou)
    End Sub

End Class
