Imports dalroLor

''' <summary>The delivery confirmation of invoices (frm_Confirmacao_Entrega_Notas_Fiscais).</summary>
Public Class Confirmacao_Entrega_Notas_Fiscais_Tests

    ''' <summary>
    ''' Number 10 is both a printed emitted note (the current row) and an invoice not yet printed, both checked: the
    ''' delivery is refused for the unprinted invoice before anything is asked or written.
    ''' </summary>
    <Fact>
    Public Sub Entrega_e_recusada_quando_uma_nota_marcada_nao_foi_impressa()
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela = Tela_Teste.Desenhada(Of frm_Confirmacao_Entrega_Notas_Fiscais)()
                        Tela.CreateControl()
                        Dim Notas As New DataSet
                        Dim Linhas = Notas.Tables.Add("DBO.SEL_NOTAS_FATURAMENTO")
                        For Each Coluna In {"CD_LANCAMENTO", "X_GERAR"}
                            Linhas.Columns.Add(Coluna, GetType(Integer))
                        Next
                        Linhas.Columns.Add("DS_ORIGEM")
                        Linhas.Columns.Add("DS_SITUACAO_ENTREGA")
                        Linhas.Rows.Add(1, 1, "NFV", "NÃO CONFIRMADO")
                        Linhas.Rows.Add(2, 1, "NFO", "IMPRESSO")
                        Tela_Teste.Definir(Tela, "Ds_Nota_Fiscal", Notas)
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Nota_Fiscal")
                        Grade.AutoGenerateColumns = False
                        Grade.DataSource = Linhas
                        Grade.CurrentCell = Grade.Rows(1).Cells("CD_LANCAMENTO")
                        Achar(Of ComboBox)(Tela, "cmb_Operacao").SelectedIndex = 2
                        Tela.Entregar_NF()
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal({"DOCUMENTO SEM CONFIRMAÇÃO DE IMPRESSÃO!" & vbNewLine & "PROCESSO NÃO PODE SER REALIZADO."}, Mensagens.ToArray())
    End Sub

End Class
