Imports dalroLor

''' <summary>
''' The bank reconciliation screen (frm_Financeiro_Conciliacao) as its designer builds it, with the main window built,
''' for company 1, branch 1 and user 1, on a schema of each test.
''' </summary>
Public Class Financeiro_Conciliacao_Tests

    ''' <summary>
    ''' The filter names company 2; its branch 3 is accepted and described (the branch was looked up under the session's
    ''' company 1, so it was refused and focus held).
    ''' </summary>
    <Fact>
    Public Sub Filial_da_empresa_digitada_e_aceita()
        Dim Segurou As Boolean = True, Descricao As String = Nothing
        Tela_Teste.Na_Filial("conciliacao_filial",
            "CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_EMPRESA INT, CD_FILIAL INT, DS_FILIAL VARCHAR(60)); " &
            "INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 1, 'MATRIZ'), (2, 3, 'LOJA TRES')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Conciliacao)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Empresa").Text = "2"
                    Segurou = Tela_Teste.Sair_Do_Campo(Tela_Teste.Achar(Of TextBox)(Tela, "txt_Filial"), "3")
                    Descricao = Tela_Teste.Achar(Of Label)(Tela, "lbl_Filial").Text
                End Using
            End Sub)
        Assert.False(Segurou)
        Assert.Equal("LOJA TRES", Descricao)
    End Sub

    ''' <summary>
    ''' Account 9 is shown in all branches but belongs to company 2: typed in company 1 it is refused and focus held
    ''' (the OR of the all-branches flag dropped the company filter).
    ''' </summary>
    <Fact>
    Public Sub Conta_de_todas_as_filiais_de_outra_empresa_e_recusada()
        Dim Segurou As Boolean = False
        Tela_Teste.Na_Filial("conciliacao_conta",
            "CREATE TABLE SEL_FINANCEIRO_CONTA_CORRENTE (CD_CONTA_CORRENTE INT, CD_EMPRESA INT, CD_FILIAL INT, X_ATIVO INT, " &
            "X_EXIBIR_TODAS_FILIAIS INT, DS_CONTA_CORRENTE VARCHAR(60), CD_CONTA_CTB INT, DS_CONTA VARCHAR(60)); " &
            "INSERT INTO SEL_FINANCEIRO_CONTA_CORRENTE VALUES (9, 2, 5, 1, 1, 'BANCO DA EMPRESA 2', 1, 'BANCOS')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Conciliacao)()
                    Segurou = Tela_Teste.Sair_Do_Campo(Tela_Teste.Achar(Of TextBox)(Tela, "txt_Conta_Corrente"), "9")
                End Using
            End Sub)
        Assert.True(Segurou)
    End Sub

End Class
