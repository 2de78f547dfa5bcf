Imports dalroLor

''' <summary>
''' The duty-free sale screen (frmNotasFaturamentoTalroLix): confirming the DARF's payment, against tables of this test
''' in the PostgreSQL test database, where the program's connection entry reads them (search path public).
''' </summary>
Public Class Notas_Faturamento_TalroLix_Tests

    ''' <summary>
    ''' Sale 5 was cancelled, so confirming its payment writes no payment date; the cash-book entry for the DARF is not
    ''' offered either, although a DARF current account (3) is configured.
    ''' </summary>
    <Fact>
    Public Sub Pagamento_de_venda_cancelada_nao_oferece_lancamento_em_caixa()
        Dim Pagamentos As String() = Nothing
        Dim Mostradas = Tela_Teste.Na_Filial("talrolix_pagamento",
            "DROP TABLE IF EXISTS public.TBL_NOTAS_FATURAMENTO_TALROLIX, public.TBL_NOTAS_FATURAMENTO_CONFIGURACOES; " &
            "CREATE TABLE public.TBL_NOTAS_FATURAMENTO_TALROLIX (CD_LANCAMENTO INT, DT_CANCELAMENTO TIMESTAMP, DT_ULTIMA_DEVOLUCAO TIMESTAMP, DT_PAGAMENTO TIMESTAMP); " &
            "INSERT INTO public.TBL_NOTAS_FATURAMENTO_TALROLIX VALUES (5, '2026-12-01', NULL, NULL); " &
            "CREATE TABLE public.TBL_NOTAS_FATURAMENTO_CONFIGURACOES (CD_EMPRESA INT, CD_FILIAL INT, CD_CONTA_CORRENTE_DARF INT, " &
            "CD_HISTORICO_CONTABIL_DARF INT, CD_CONTA_CONTABIL_DARF INT); " &
            "INSERT INTO public.TBL_NOTAS_FATURAMENTO_CONFIGURACOES VALUES (1, 1, 3, 0, 0)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Try
                    Using Tela = Tela_Teste.Desenhada(Of frmNotasFaturamentoTalroLix)()
                        Tela_Teste.Chamar(Tela, "frmNotasFaturamentoTalroLix_Load", Nothing, EventArgs.Empty)
                        Tela_Teste.Achar(Of TextBox)(Tela, "txtLancamento").Text = "5"
                        Tela_Teste.Chamar(Tela, "btnConfirmarPagamento_Click", Nothing, EventArgs.Empty)
                    End Using
                    Pagamentos = Tela_Teste.Linhas("SELECT COUNT(DT_PAGAMENTO) FROM public.TBL_NOTAS_FATURAMENTO_TALROLIX")
                Finally
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS public.TBL_NOTAS_FATURAMENTO_TALROLIX, public.TBL_NOTAS_FATURAMENTO_CONFIGURACOES")
                End Try
            End Sub)
        Assert.Equal({"0"}, Pagamentos)
        Assert.DoesNotContain("Gerar Lançamento em Caixa?", Mostradas)
    End Sub

End Class
