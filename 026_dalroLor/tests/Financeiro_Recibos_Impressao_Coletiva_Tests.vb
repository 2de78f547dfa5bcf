Imports System.Globalization
Imports System.Threading
Imports dalroLor

''' <summary>
''' The collective receipt printing screen (frm_Financeiro_Recibos_Impressao_Coletiva), with the main window built, for
''' company 1, branch 1 and user 1, on a schema of this test.
''' </summary>
Public Class Financeiro_Recibos_Impressao_Coletiva_Tests

    ''' <summary>
    ''' A search with only the final emission date filled lists the receipts, instead of stopping on the empty start date.
    ''' </summary>
    <Fact>
    Public Sub Pesquisa_so_com_a_data_final_lista_os_recibos()
        Dim Linhas As Integer = -1
        Dim Mostradas = Tela_Teste.Na_Filial("recibos_coletiva",
            Tela_Teste.Tabela_Relatorio("SEL_FINANCEIRO_RECIBO", "CD_RECIBO, CD_USUARIO, CD_FILIAL, DS_FILIAL, CD_ENTIDADE, DS_ENTIDADE, NR_DOCUMENTO, VL_RECIBO, DT_RECIBO") &
            "INSERT INTO SEL_FINANCEIRO_RECIBO VALUES (3, 1, 1, 'MATRIZ', 40, 'CLIENTE', 12, 250, '2026-05-04')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela As New frm_Financeiro_Recibos_Impressao_Coletiva
                    Tela.CreateControl()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal_Emissao").Text = "10/05/2026"
                    Tela_Teste.Chamar(Tela, "Carrega_Grid")
                    Linhas = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Titulos").RowCount
                End Using
            End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal(1, Linhas)
    End Sub

End Class
