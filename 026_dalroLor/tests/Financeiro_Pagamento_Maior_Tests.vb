Imports dalroLor

''' <summary>
''' The overpayment screen (frm_Financeiro_Pagamento_Maior) as its designer builds it, with the main window built, for
''' company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of the test.
''' </summary>
Public Class Financeiro_Pagamento_Maior_Tests

    ''' <summary>
    ''' With the outgoing account still blank, the user types ledger account 101 and leaves the field: the code stays
    ''' and the account's name is shown.
    ''' </summary>
    <Fact>
    Public Sub Conta_contabil_digitada_com_conta_corrente_em_branco_fica()
        Dim Recusada As Boolean = True
        Dim Conta As String = Nothing
        Dim Nome As String = Nothing
        Tela_Teste.Na_Filial("pagamento_maior_contabil",
            "CREATE TABLE TBL_CONTABIL_PLANO_CONTAS (CD_CONTA INT, DS_CONTA VARCHAR(40), CD_EMPRESA INT, X_TIPO INT, X_ATIVO INT); " &
            "INSERT INTO TBL_CONTABIL_PLANO_CONTAS VALUES (101, 'CAIXA GERAL', 1, 0, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Pagamento_Maior)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Conta_Corrente").Text = ""
                    Dim Contabil = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Conta_Contabil")
                    Recusada = Tela_Teste.Sair_Do_Campo(Contabil, "101")
                    Conta = Contabil.Text
                    Nome = Tela_Teste.Achar(Of Label)(Tela, "lbl_Conta_Contabil").Text
                End Using
            End Sub)
        Assert.False(Recusada)
        Assert.Equal("101", Conta)
        Assert.Equal("CAIXA GERAL", Nome)
    End Sub

End Class
