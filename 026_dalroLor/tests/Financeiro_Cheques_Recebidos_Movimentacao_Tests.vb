Imports dalroLor

''' <summary>
''' The received cheque movement screen (frm_Financeiro_Cheques_Recebidos_Movimentacao) as its designer builds it, with
''' the main window built, for company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of this test.
''' </summary>
Public Class Financeiro_Cheques_Recebidos_Movimentacao_Tests

    ''' <summary>
    ''' A user without per-account control types account codes in the entry and exit boxes. Accounts 8 and 9 belong to
    ''' branch 5 and are flagged to show in all branches; 8 is company 1's and is taken, 9 is company 2's and is refused
    ''' in both boxes.
    ''' </summary>
    <Fact>
    Public Sub Conta_de_outra_empresa_exibida_em_todas_filiais_e_recusada()
        Dim Recusadas As New List(Of Boolean)
        Dim Mensagens = Tela_Teste.Na_Filial("cheques_movimentacao_conta_empresa",
            "CREATE TABLE SEL_FINANCEIRO_CONTA_CORRENTE (CD_CONTA_CORRENTE INT, DS_CONTA_CORRENTE VARCHAR(40), CD_CONTA_CTB INT, DS_CONTA VARCHAR(40), " &
                "X_ATIVO INT, CD_FILIAL INT, CD_EMPRESA INT, X_EXIBIR_TODAS_FILIAIS INT); " &
            "INSERT INTO SEL_FINANCEIRO_CONTA_CORRENTE VALUES (8, 'CAIXA MATRIZ', 101, 'CAIXA', 1, 5, 1, 1), (9, 'CAIXA OUTRA EMPRESA', 201, 'CAIXA', 1, 5, 2, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.Cod_Grupo_Usuario = ""
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Cheques_Recebidos_Movimentacao)()
                    Tela.CreateControl()
                    For Each Campo In {"txt_Conta_Corrente", "txt_Conta_Corrente_Saida"}
                        Dim Conta = Tela_Teste.Achar(Of TextBox)(Tela, Campo)
                        Recusadas.Add(Tela_Teste.Sair_Do_Campo(Conta, "8"))
                        Recusadas.Add(Tela_Teste.Sair_Do_Campo(Conta, "9"))
                    Next
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({False, True, False, True}, Recusadas)
    End Sub

End Class
