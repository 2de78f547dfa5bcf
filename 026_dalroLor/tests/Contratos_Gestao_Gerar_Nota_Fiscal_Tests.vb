Imports dalroLor
Imports Xunit

''' <summary>
''' The contract invoicing screen (frm_Contratos_Gestao_Gerar_Nota_Fiscal), built by its designer and not shown, against
''' a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class Contratos_Gestao_Gerar_Nota_Fiscal_Tests

    ''' <summary>
    ''' Contract 7 has an observation valid through May 2024: an invoice issued on 10 May 2024 gets it (contract 8's
    ''' observation stays out).
    ''' </summary>
    <Fact>
    Public Sub Observacao_do_contrato_vigente_vai_para_a_nota()
        Dim Observacao As String = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("gerar_nf_obs",
            "CREATE TABLE TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO (CD_CONTRATO INT, DS_OBS VARCHAR(60), DT_INICIAL TIMESTAMP, DT_FINAL TIMESTAMP); " &
            "INSERT INTO TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO VALUES (7, 'Bonificacao de maio', '2024-05-01', '2024-05-31'), " &
            "(8, 'Outro contrato', '2024-05-01', '2024-05-31')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Contratos_Gestao_Gerar_Nota_Fiscal)()
                    Observacao = CStr(Tela_Teste.Chamar(Tela, "ObterObservacaoContrato", "7", "2024-05-10"))
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal(" Bonificacao de maio", Observacao)
    End Sub

End Class
