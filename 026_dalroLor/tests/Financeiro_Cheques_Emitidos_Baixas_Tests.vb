Imports dalroLor

''' <summary>
''' The issued-cheque settlement screen (frm_Financeiro_Cheques_Emitidos_Baixas) as its designer builds it, with the
''' main window built, for company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of this test.
''' </summary>
Public Class Financeiro_Cheques_Emitidos_Baixas_Tests

    ''' <summary>
    ''' User 1's working set holds cheque 10, ticked and just settled, and cheque 11, not ticked but settled earlier;
    ''' both have a target account and a history code. The automatic transfer is offered for cheque 10 alone (cheque
    ''' 11 would get a second transfer and posting).
    ''' </summary>
    <Fact>
    Public Sub Transferencia_automatica_so_dos_cheques_marcados()
        Dim Mostradas = Tela_Teste.Na_Filial("cheques_baixas_transf",
            "CREATE TABLE TBL_FINANCEIRO_CHEQUES_EMITIDOS (CD_LANCAMENTO INT, CD_CONTA_CORRENTE_TRANSFERENCIA INT, DT_BAIXA TIMESTAMP, CD_HISTORICO INT, NR_DOCUMENTO INT); " &
            "INSERT INTO TBL_FINANCEIRO_CHEQUES_EMITIDOS VALUES (10, 5, '2026-12-19', 1, 100), (11, 5, '2026-11-02', 1, 101); " &
            "CREATE TABLE TMP_FINANCEIRO_CHEQUES_EMITIDOS_BAIXAR (CD_USUARIO INT, CD_LANCAMENTO INT, X_BAIXAR INT); " &
            "INSERT INTO TMP_FINANCEIRO_CHEQUES_EMITIDOS_BAIXAR VALUES (1, 10, 1), (1, 11, 0)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Cheques_Emitidos_Baixas)()
                    Tela_Teste.Chamar(Tela, "Gera_Transferencia")
                End Using
            End Sub)
        Dim Oferta = Assert.Single(Mostradas)
        Assert.Contains("Números de Cheques a Gerar Transferências: 1" & vbNewLine, Oferta)
    End Sub

End Class
