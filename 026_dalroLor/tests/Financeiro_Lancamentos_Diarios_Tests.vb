Imports dalroLor

''' <summary>
''' The daily entries screen (frm_Financeiro_Lancamentos_Diarios) as its designer builds it, with the main window built,
''' for company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of each test.
''' </summary>
Public Class Financeiro_Lancamentos_Diarios_Tests

    ''' <summary>
    ''' A user without per-account control types bank account codes. Accounts 8 and 9 both belong to branch 5 and are
    ''' flagged to show in all branches; 8 is company 1's and is taken, 9 is company 2's and is refused (the company
    ''' test sat inside the OR, so another company's account was taken for the entry).
    ''' </summary>
    <Fact>
    Public Sub Conta_corrente_de_outra_empresa_exibida_em_todas_filiais_e_recusada()
        Dim Recusada_Mesma_Empresa As Boolean = True, Recusada_Outra_Empresa As Boolean = False, Descricao As String = ""
        Dim Mensagens = Tela_Teste.Na_Filial("lancamentos_conta_empresa",
            "CREATE TABLE SEL_FINANCEIRO_CONTA_CORRENTE (CD_CONTA_CORRENTE INT, DS_CONTA_CORRENTE VARCHAR(40), CD_CONTA_CTB INT, DS_CONTA VARCHAR(40), " &
            "X_ATIVO INT, CD_FILIAL INT, CD_EMPRESA INT, X_EXIBIR_TODAS_FILIAIS INT); " &
            "INSERT INTO SEL_FINANCEIRO_CONTA_CORRENTE VALUES (8, 'CAIXA MATRIZ', 101, 'CAIXA', 1, 5, 1, 1), (9, 'CAIXA OUTRA EMPRESA', 201, 'CAIXA', 1, 5, 2, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Lancamentos_Diarios)()
                    Tela.CreateControl()
                    Dim Conta = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Conta_Corrente")
                    Recusada_Mesma_Empresa = Tela_Teste.Sair_Do_Campo(Conta, "8")
                    Descricao = Tela_Teste.Achar(Of Label)(Tela, "lbl_Conta_Corrente").Text
                    Recusada_Outra_Empresa = Tela_Teste.Sair_Do_Campo(Conta, "9")
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.False(Recusada_Mesma_Empresa)
        Assert.Equal("CAIXA MATRIZ - 101: CAIXA", Descricao)
        Assert.True(Recusada_Outra_Empresa)
    End Sub

    ''' <summary>
    ''' Saving a blank entry (no branch among the missing fields) tells the user to correct the fields; the empty branch
    ''' went into CInt before that check, and the save ended in an error instead.
    ''' </summary>
    <Fact>
    Public Sub Salvar_sem_filial_pede_para_corrigir_os_campos()
        Dim Mensagens = Tela_Teste.Na_Filial("lancamentos_sem_filial", "CREATE TABLE T_VAZIA (C INT)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Lancamentos_Diarios)()
                    Tela.CreateControl()
                    Tela_Teste.Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Salvar", True)(0).Enabled = True
                    Tela_Teste.Chamar(Tela, "Gravar", CByte(0))
                End Using
            End Sub)
        Assert.Equal({"Existem Campos que ainda não Foram Validados. Favor Corrigir!"}, Mensagens.ToArray())
    End Sub

End Class
