Imports System.Data
Imports System.Globalization
Imports System.Threading
Imports dalroLor

''' <summary>
''' The cooperative members' settlement screen (frm_Financeiro_Acerto_Cooperados) as its designer builds it, in pt-BR,
''' with the main window built (Tela_Teste.Na_Filial).
''' </summary>
Public Class Financeiro_Acerto_Cooperados_Tests

    ''' <summary>
    ''' The receivable of 10,00 is already ticked (its total shows 10,00) when the user clicks select-all: the
    ''' receivables of 10,00 and 5,00 total 15,00, and with the payable of 30,00 the balance to pay is 15,00.
    ''' </summary>
    <Fact>
    Public Sub Marcar_todos_conta_uma_vez_o_titulo_ja_marcado()
        Dim Receber As String = "", Saldo As String = ""
        Tela_Teste.Na_Filial("acerto_cooperados_todos", "CREATE TABLE SEM_TITULOS (CD_LANCAMENTO INT)", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Acerto_Cooperados)()
                    Tela.CreateControl()
                    Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Contas_AReceber").DataSource = Titulos({1, 10.0}, {0, 5.0})
                    Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Contas_APagar").DataSource = Titulos({0, 30.0})
                    Tela_Teste.Achar(Of Label)(Tela, "lbl_TotalReceber").Text = "10,00"
                    Tela_Teste.Achar(Of Label)(Tela, "lbl_TotalPagar").Text = "0,00"
                    Tela_Teste.Achar(Of Label)(Tela, "lbl_SaldoPagar").Text = "-10,00"

                    Tela_Teste.Chamar(Tela, "btn_Todos_Click", Nothing, EventArgs.Empty)

                    Receber = Tela_Teste.Achar(Of Label)(Tela, "lbl_TotalReceber").Text
                    Saldo = Tela_Teste.Achar(Of Label)(Tela, "lbl_SaldoPagar").Text
                End Using
            End Sub)
        Assert.Equal("15,00", Receber)
        Assert.Equal("15,00", Saldo)
    End Sub

    ''' <summary>The titles as the search lists them: each row's tick (X_BAIXAR) and balance (VL_SALDO).</summary>
    Private Shared Function Titulos(ParamArray Linhas As Object()()) As DataTable
        Dim Tabela As New DataTable
        Tabela.Columns.Add("X_BAIXAR", GetType(Integer))
        Tabela.Columns.Add("VL_SALDO", GetType(Double))
        For Each Linha In Linhas
            Tabela.Rows.Add(Linha)
        Next
        Return Tabela
    End Function

End Class
