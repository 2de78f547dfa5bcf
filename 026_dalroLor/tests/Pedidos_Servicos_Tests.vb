Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The service lines of an order (frm_Pedidos_Servicos) as a user saves one, with the order screen standing behind it
''' (a designer-built frm_Pedidos as the program's default instance). Each message box is answered by closing it.
''' </summary>
Public Class Pedidos_Servicos_Tests

    Private Shared Sub Definir(Tela As frm_Pedidos_Servicos, Campo As String, Valor As Object)
        GetType(frm_Pedidos_Servicos).GetField(Campo, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, Valor)
    End Sub

    ''' <summary>
    ''' A service line of order 9 with salesperson, quantity and price filled but no service code is saved: the user is
    ''' told to fix the flagged fields, and nothing is saved.
    ''' </summary>
    <Fact>
    Public Sub Gravar_sem_codigo_de_servico_pede_para_corrigir_o_campo()
        Dim Forms = Tela_Teste.Formularios()
        Dim Pedidos As FieldInfo = Forms.GetType().GetField("m_frm_Pedidos", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Dim Mensagens = Tela_Teste.Na_Filial("pedidos_servicos", "SELECT 1", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Pedido = Tela_Teste.Desenhada(Of frm_Pedidos)(), Tela = Tela_Teste.Desenhada(Of frm_Pedidos_Servicos)()
                    Pedidos.SetValue(Forms, Pedido)
                    Try
                        Definir(Tela, "ImpostoDoPedido", New Impostos())
                        Definir(Tela, "TbNotaFaturamentoServicos", New ADODB.Recordset)
                        CType(GetType(frm_Pedidos_Servicos).GetProperty("btn_Salvar", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela), ToolStripButton).Enabled = True
                        Achar(Of TextBox)(Tela, "ed_Pedido").Text = "9"
                        Achar(Of TextBox)(Tela, "txt_Servico").Text = ""
                        Achar(Of TextBox)(Tela, "txt_Vendedor").Text = "3"
                        Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "1,00"
                        Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "10,00"
                        GetType(frm_Pedidos_Servicos).GetMethod("Gravar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {CByte(0)})
                    Finally
                        Pedidos.SetValue(Forms, Nothing)
                    End Try
                End Using
            End Sub)
        Assert.Equal({"Existem Campos que ainda não Foram Válidados. Favor Corrigir!"}, Mensagens.ToArray())
    End Sub

End Class
