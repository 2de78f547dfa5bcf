Imports dalroLor

''' <summary>
''' The DDA return screen (frm_Financeiro_DDA_Arquivo_Retorno) as its designer builds it, for company 1, branch 1 and
''' user 1, on a schema of the test.
''' </summary>
Public Class Financeiro_DDA_Arquivo_Retorno_Tests

    ''' <summary>
    ''' User 1's return row 1 (title 700/1, located, paid in full, settled by the return) is selected and reversed: the
    ''' settlement is deleted and so is the return row, which the reloaded list no longer shows.
    ''' </summary>
    <Fact>
    Public Sub Estornar_titulo_tira_a_linha_do_retorno()
        Dim Retorno As String() = Nothing, Baixas As String() = Nothing, Linhas As Integer = -1
        Tela_Teste.Na_Filial("dda_retorno_estorno",
            "CREATE TABLE TMP_FINANCEIRO_DDA_RETORNO (CD_RETORNO INT, CD_USUARIO INT, NR_CPFCNPJ_FAVORECIDO VARCHAR(20), DS_NOME_FAVORECIDO VARCHAR(60), " &
            "DS_IDENTIFICACAO_OCORRENCIA VARCHAR(60), DT_VENCIMENTO TIMESTAMP, DT_CREDITO TIMESTAMP, NR_DOCUMENTO VARCHAR(20), NR_NOSSO_NUMERO VARCHAR(20), " &
            "VL_TITULO NUMERIC(15,2), VL_PAGO NUMERIC(15,2), VL_SALDO NUMERIC(15,2), CD_LANCAMENTO INT, NR_PARCELA INT, VL_DESCONTO NUMERIC(15,2), " &
            "VL_JURO NUMERIC(15,2), X_LOCALIZADO INT, CD_CLIENTE INT); " &
            "INSERT INTO TMP_FINANCEIRO_DDA_RETORNO (CD_RETORNO, CD_USUARIO, VL_TITULO, VL_PAGO, VL_SALDO, CD_LANCAMENTO, NR_PARCELA, X_LOCALIZADO) VALUES (1, 1, 100, 100, 0, 700, 1, 1); " &
            "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO INT, NR_PARCELA INT); " &
            "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS VALUES (700, 1); " &
            "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS (CD_LANCAMENTO INT, NR_PARCELA INT, CD_ITEM INT, X_BAIXADO_RETORNO_BOLETO INT); " &
            "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS VALUES (700, 1, 1, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_DDA_Arquivo_Retorno)()
                    ' The list's data set and binding, which the constructor makes.
                    Tela_Teste.Definir(Tela, "Ds_Titulos", New DataSet)
                    Tela_Teste.Definir(Tela, "Bs_Titulos", New BindingSource)
                    Tela_Teste.Chamar(Tela, "Carrega_Grid")
                    Dim Grade = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Titulos")
                    Grade.Rows(0).Selected = True
                    Tela_Teste.Chamar(Tela, "Excluir_Registro")
                    Linhas = Grade.RowCount
                End Using
                Retorno = Tela_Teste.Linhas("SELECT CD_RETORNO FROM TMP_FINANCEIRO_DDA_RETORNO")
                Baixas = Tela_Teste.Linhas("SELECT CD_ITEM FROM TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS")
            End Sub)
        Assert.Empty(Baixas)
        Assert.Empty(Retorno)
        Assert.Equal(0, Linhas)
    End Sub

End Class
