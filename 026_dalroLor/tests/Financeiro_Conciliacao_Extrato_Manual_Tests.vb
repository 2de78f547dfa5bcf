Imports dalroLor

''' <summary>
''' The manual statement reconciliation screen (frm_Financeiro_Conciliacao_Extrato_Manual) as its designer builds it,
''' with the main window built, for company 1, branch 1 and user 1, on a schema of the test.
''' </summary>
Public Class Financeiro_Conciliacao_Extrato_Manual_Tests

    ''' <summary>
    ''' With company 2 in the filter, its branch 3 is accepted; account 9, shown in all branches but of company 2, is
    ''' refused in company 1 (the branch was looked up under company 1, and the all-branches flag dropped the company).
    ''' </summary>
    <Fact>
    Public Sub Filial_da_empresa_digitada_e_conta_de_outra_empresa()
        Dim Filial_Segurou As Boolean = True, Conta_Segurou As Boolean = False
        Tela_Teste.Na_Filial("extrato_manual",
            "CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_EMPRESA INT, CD_FILIAL INT, DS_FILIAL VARCHAR(60)); " &
            "INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 1, 'MATRIZ'), (2, 3, 'LOJA TRES'); " &
            "CREATE TABLE SEL_FINANCEIRO_CONTA_CORRENTE (CD_CONTA_CORRENTE INT, CD_EMPRESA INT, CD_FILIAL INT, X_ATIVO INT, " &
            "X_EXIBIR_TODAS_FILIAIS INT, DS_CONTA_CORRENTE VARCHAR(60), CD_CONTA_CTB INT, DS_CONTA VARCHAR(60)); " &
            "INSERT INTO SEL_FINANCEIRO_CONTA_CORRENTE VALUES (9, 2, 5, 1, 1, 'BANCO DA EMPRESA 2', 1, 'BANCOS')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Conciliacao_Extrato_Manual)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Empresa").Text = "2"
                    Filial_Segurou = Tela_Teste.Sair_Do_Campo(Tela_Teste.Achar(Of TextBox)(Tela, "txt_Filial"), "3")
                    Conta_Segurou = Tela_Teste.Sair_Do_Campo(Tela_Teste.Achar(Of TextBox)(Tela, "txt_Conta_Corrente"), "9")
                End Using
            End Sub)
        Assert.False(Filial_Segurou)
        Assert.True(Conta_Segurou)
    End Sub

End Class
