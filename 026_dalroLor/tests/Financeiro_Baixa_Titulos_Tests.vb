Imports dalroLor

''' <summary>
''' The title settlement screen (frm_Financeiro_Baixa_Titulos) as its designer builds it, with the main window built,
''' for company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of this test.
''' </summary>
Public Class Financeiro_Baixa_Titulos_Tests

    ''' <summary>
    ''' A user without per-account control types settlement account codes. Accounts 8 and 9 both belong to branch 5
    ''' and are flagged to show in all branches; 8 is company 1's and is taken, 9 is company 2's and is refused (the
    ''' company test sat inside the OR, so another company's account was taken for the settlement).
    ''' </summary>
    <Fact>
    Public Sub Conta_de_baixa_de_outra_empresa_exibida_em_todas_filiais_e_recusada()
        Dim Recusada_Mesma_Empresa As Boolean = True, Recusada_Outra_Empresa As Boolean = False, Descricao As String = ""
        Dim Mensagens = Tela_Teste.Na_Filial("baixa_titulos_conta_empresa",
            "CREATE TABLE SEL_FINANCEIRO_CONTA_CORRENTE (CD_CONTA_CORRENTE INT, DS_CONTA_CORRENTE VARCHAR(40), CD_CONTA_CTB INT, DS_CONTA VARCHAR(40), " &
            "X_ATIVO INT, CD_FILIAL INT, CD_EMPRESA INT, X_EXIBIR_TODAS_FILIAIS INT, X_CONTA_ADIANTAMENTO_CLIENTE INT); " &
            "INSERT INTO SEL_FINANCEIRO_CONTA_CORRENTE VALUES (8, 'CAIXA MATRIZ', 101, 'CAIXA', 1, 5, 1, 1, 0), (9, 'CAIXA OUTRA EMPRESA', 201, 'CAIXA', 1, 5, 2, 1, 0)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.Cod_Grupo_Usuario = ""
                Variaveis.X_Permitir_Baixar_Adto = False
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Baixa_Titulos)()
                    Tela.CreateControl()
                    Dim Conta = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Conta_Corrente_Baixa")
                    Recusada_Mesma_Empresa = Tela_Teste.Sair_Do_Campo(Conta, "8")
                    Descricao = Tela_Teste.Achar(Of Label)(Tela, "lbl_Conta_Corrente_Baixa").Text
                    Recusada_Outra_Empresa = Tela_Teste.Sair_Do_Campo(Conta, "9")
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.False(Recusada_Mesma_Empresa)
        Assert.Equal("CAIXA MATRIZ - 101: CAIXA", Descricao)
        Assert.True(Recusada_Outra_Empresa)
    End Sub

End Class
