Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The service search that writes the picked services into an order (frm_PesqServicos_Gravar_Itens), as it checks the
''' discount typed on a line against the payment method's maximum, against a schema of this test in the PostgreSQL test
''' database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box and dialog is answered by closing it.
''' </summary>
Public Class PesqServicos_Gravar_Itens_Tests

    ''' <summary>
    ''' The payment method allows at most 5% of discount; a discount of 20% typed on the line is refused when the
    ''' authorisation is not given, and goes back to 0.
    ''' </summary>
    <Fact>
    Public Sub Desconto_acima_do_maximo_da_forma_de_pagamento_volta_a_zero()
        Dim Desconto As Object = Nothing
        Dim Mostradas = Tela_Teste.Na_Filial("pesq_servicos_desconto",
            "CREATE TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO INT, PR_MAXIMO_DESCONTO NUMERIC(5,2)); " &
            "INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO VALUES (0, 5)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Variaveis.X_Autorizou_Credito = False
                Using Tela = Tela_Teste.Desenhada(Of frm_PesqServicos_Gravar_Itens)()
                    Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                    Tela.CreateControl()
                    Grade.Rows.Add()
                    ' The discount column, hidden by the designer, shown as the user's grid layout shows it.
                    Grade.Columns("PR_DESCONTO_ITEM").Visible = True
                    Dim Coluna As Integer = Grade.Columns("PR_DESCONTO_ITEM").Index
                    Grade.CurrentCell = Grade.Rows(0).Cells(Coluna)
                    Grade.CurrentCell.Value = 20
                    Levantar(Grade, "OnCellEndEdit", New DataGridViewCellEventArgs(Coluna, 0))
                    Desconto = Grade.Rows(0).Cells(Coluna).Value
                End Using
            End Sub)
        Assert.Contains(Mostradas, Function(m) m.StartsWith("O Percentual de Desconto Informado não Autorizado"))
        Assert.Equal("0", Convert.ToString(Desconto))
    End Sub

End Class
