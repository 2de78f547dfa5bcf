Imports System.Reflection
Imports dalroLor

''' <summary>
''' The order search (frm_PesqPedidos) as it hands the picked order back to the screen that opened it, on a
''' designer-built search screen. Each message box is answered by closing it.
''' </summary>
Public Class PesqPedidos_Tests

    ''' <summary>
    ''' The order screen opens the search; a pick on the empty grid does nothing, then order 7 is found and picked: the
    ''' order screen gets order 7.
    ''' </summary>
    <Fact>
    Public Sub Escolha_depois_de_uma_na_grade_vazia_devolve_o_pedido()
        Dim Devolvido As Long = -1
        Dim Mostradas = Tela_Teste.Na_Filial("pesq_pedidos_escolha", "SELECT 1", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.frm_Chamou = "frm_Pedidos"
                Variaveis.Codigo_Pesquisado = 0
                Using Tela = Tela_Teste.Desenhada(Of frm_PesqPedidos)()
                    ' The field's initial value, which the constructor sets.
                    GetType(frm_PesqPedidos).GetField("First_Select", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, True)
                    Dim Selecionar = GetType(frm_PesqPedidos).GetMethod("Selecionar", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                    Tela.CreateControl()
                    Selecionar.Invoke(Tela, Nothing)
                    Grade.Rows.Add()
                    Grade.Rows(0).Cells("CD_PEDIDO").Value = 7
                    Grade.CurrentCell = Grade.Rows(0).Cells("CD_PEDIDO")
                    Selecionar.Invoke(Tela, Nothing)
                End Using
                Devolvido = Variaveis.Codigo_Pesquisado
                Variaveis.Codigo_Pesquisado = 0
                Variaveis.frm_Chamou = ""
            End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal(7L, Devolvido)
    End Sub

End Class
