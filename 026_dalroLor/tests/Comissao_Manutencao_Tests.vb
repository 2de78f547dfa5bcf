Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The commission maintenance screen (frm_Comissao_Manutencao): the bulk change of the ticked rows in the user's
''' working table, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated:
''' DBO.). The reload and write-back that follow find no view here and end in the error screen, which is closed.
''' </summary>
Public Class Comissao_Manutencao_Tests

    ''' <summary>
    ''' Rows 1 (total 0, a gift item) and 2 (total 500) are ticked and the commission value is set to 60: row 1 gets
    ''' 60 at 0%, and row 2 is still changed, to 60 at 12%.
    ''' </summary>
    <Fact>
    Public Sub Valor_da_comissao_para_passa_por_item_de_total_zero()
        Dim Linhas As String() = Nothing
        Tela_Teste.Na_Filial("comissao_total_zero",
            "CREATE TABLE TMP_MANUTENCAO_COMISSAO_FATURAMENTO (CD_ID INT, CD_USUARIO INT, VL_TOTAL NUMERIC(14,2), VL_COMISSAO NUMERIC(14,2), " &
            "PR_COMISSAO NUMERIC(14,2), X_ATUALIZAR INT); " &
            "INSERT INTO TMP_MANUTENCAO_COMISSAO_FATURAMENTO VALUES (1, 1, 0, 0, 0, 0), (2, 1, 500, 0, 0, 0)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela As New frm_Comissao_Manutencao
                    Tela.CreateControl()
                    Dim Itens As New DataTable
                    Itens.Columns.Add("X_ATUALIZAR", GetType(Boolean))
                    Itens.Columns.Add("CD_ID", GetType(Integer))
                    Itens.Columns.Add("VL_TOTAL", GetType(Double))
                    Itens.Rows.Add(True, 1, 0)
                    Itens.Rows.Add(True, 2, 500)
                    Itens.AcceptChanges()
                    Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Pesquisa").DataSource = Itens
                    Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Campos").SelectedItem = "Valor da Comissão Para"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Para").Text = "60"
                    Tela_Teste.Chamar(Tela, "Atualiza_Tabela_Temporaria", False)
                End Using
                Linhas = Tela_Teste.Linhas("SELECT CD_ID || ':' || VL_COMISSAO || ':' || PR_COMISSAO FROM TMP_MANUTENCAO_COMISSAO_FATURAMENTO ORDER BY CD_ID")
            End Sub)
        Assert.Equal({"1:60.00:0.00", "2:60.00:12.00"}, Linhas)
    End Sub

End Class
