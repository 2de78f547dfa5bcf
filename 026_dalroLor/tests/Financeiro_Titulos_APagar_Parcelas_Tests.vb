Imports dalroLor

''' <summary>
''' The payable instalments screen (frm_Financeiro_Titulos_APagar_Parcelas) as its designer builds it, with the main window
''' built, for company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of this test.
''' </summary>
Public Class Financeiro_Titulos_APagar_Parcelas_Tests

    ''' <summary>
    ''' Bill 7 holds instalments 3 and 1, stored in that order: renumbering them gives 1 and 2, not one number for both.
    ''' </summary>
    <Fact>
    Public Sub Renumerar_parcelas_lidas_fora_de_ordem_da_numeros_distintos()
        Dim Numeros As String() = Nothing
        Dim Mostradas = Tela_Teste.Na_Filial("apagar_parcelas_numero",
            "CREATE TABLE TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (CD_LANCAMENTO INT, NR_PARCELA INT); " &
            "INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS VALUES (7, 3), (7, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Titulos_APagar_Parcelas)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "ed_Lancamento").Text = "7"
                    Tela_Teste.Chamar(Tela, "Atualiza_Numero_Parcelas")
                End Using
                Numeros = Tela_Teste.Linhas("SELECT NR_PARCELA FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS ORDER BY NR_PARCELA")
            End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal({"1", "2"}, Numeros)
    End Sub

    ''' <summary>
    ''' Bill 7 holds instalments 1, 3 and 4 (2 was deleted): the grid selects the row of instalment 3, not the third row.
    ''' </summary>
    <Fact>
    Public Sub Grade_seleciona_a_parcela_pelo_numero_com_numeracao_falhada()
        Dim Selecionadas As New List(Of String)
        Dim Mostradas = Tela_Teste.Na_Filial("apagar_parcelas_grade",
            Tela_Teste.Tabela_Relatorio("SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, DT_ACEITE_BOLETO, DT_CADASTRO, DT_ATUALIZACAO, DS_LOGIN, DS_LOGINAT") &
            "INSERT INTO SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (CD_LANCAMENTO, NR_PARCELA, VL_PARCELA) VALUES (7, 1, 10), (7, 3, 10), (7, 4, 10)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Titulos_APagar_Parcelas)()
                    Tela.CreateControl()
                    Tela_Teste.Achar(Of TextBox)(Tela, "ed_Lancamento").Text = "7"
                    Tela_Teste.Achar(Of TextBox)(Tela, "ed_NrParcela").Text = "3"
                    Tela_Teste.Chamar(Tela, "Carrega_Grid_Parcelas")
                    For Each Linha As DataGridViewRow In Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Detalhamento").SelectedRows
                        Selecionadas.Add(CDec(CType(Linha.DataBoundItem, DataRowView)("NR_PARCELA")).ToString("0"))
                    Next
                End Using
            End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal({"3"}, Selecionadas.ToArray())
    End Sub

End Class
