Imports System.Data
Imports System.Windows.Forms
Imports dalroLor
Imports Xunit

''' <summary>
''' The check of an imported invoice against its purchase order (frm_Validacao_Importar_NF_Entrada): the order items
''' shown for the invoice row the user selects.
''' </summary>
Public Class Validacao_Importar_NF_Entrada_Tests

    ''' <summary>
    ''' After the screen has loaded, the user selects an invoice row whose supplier code is "X1" (not a number): the
    ''' order grid shows the whole order, and no error escapes the row selection.
    ''' </summary>
    <Fact>
    Public Sub Linha_com_codigo_alfanumerico_mostra_o_pedido_inteiro()
        Dim Itens As Integer = -1
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Using Tela As New frm_Validacao_Importar_NF_Entrada
                    Dim Pedido As New DataSet
                    Dim Tabela = Pedido.Tables.Add("SEL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA")
                    Tabela.Columns.Add("CD_MATERIAL", GetType(Integer))
                    Tabela.Columns.Add("CD_IDENTIFICACAO", GetType(String))
                    Tabela.Rows.Add(10, "A10")
                    Tabela.Rows.Add(20, "B20")
                    Tela_Teste.Definir(Tela, "Ds_Estoque_Filiais", Pedido)
                    Tela_Teste.Definir(Tela, "FormularioCarregado", True)
                    Tela_Teste.Chamar(Tela, "FiltrarItensOrdemCompra", "X1")
                    Itens = CType(Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Ordem_Compra").DataSource, BindingSource).Count
                End Using
                Tela_Teste.Definir_Principal(Nothing)
            End Sub)
        Assert.Equal(2, Itens)
    End Sub

End Class
