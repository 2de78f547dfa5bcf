Imports dalroLor

''' <summary>
''' The DDA remittance screen (frm_Financeiro_DDA_Arquivo_Remessa) as its designer builds it, for company 1, branch 1
''' and user 1, on a schema of the test.
''' </summary>
Public Class Financeiro_DDA_Arquivo_Remessa_Tests

    ''' <summary>
    ''' User 1 has ticked titles 700/1 (typed line "123", no payment form) and 701/1 (typed line "456", form 31), neither
    ''' with a bar code: the check before generating reports both typed lines as invalid.
    ''' </summary>
    <Fact>
    Public Sub Linhas_digitaveis_invalidas_sao_todas_apontadas()
        Dim Mensagem As String = Nothing
        Tela_Teste.Na_Filial("dda_remessa_linhas",
            "CREATE TABLE TMP_FINANCEIRO_DDA_REMESSA (CD_USUARIO INT, X_GEROU_DDA INT, CD_LANCAMENTO INT, NR_PARCELA INT, " &
            "DS_CODIGO_BARRA VARCHAR(60), DS_LINHA_DIGITAVEL VARCHAR(60), DS_FORMA_PAGAMENTO_DDA VARCHAR(2)); " &
            "INSERT INTO TMP_FINANCEIRO_DDA_REMESSA VALUES (1, 1, 700, 1, NULL, '123', NULL), (1, 1, 701, 1, NULL, '456', '31')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_DDA_Arquivo_Remessa)()
                    Mensagem = Tela.Checa_Codigos_Barra_Linha_Digitavel()
                End Using
            End Sub)
        Assert.Equal("Lançamento Nr:. 700, Parcela:. 1 está com a Linha Digitável inválida." & vbCrLf &
                     "Lançamento Nr:. 701, Parcela:. 1 está com a Linha Digitável inválida." & vbCrLf, Mensagem)
    End Sub

End Class
