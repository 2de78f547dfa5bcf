Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The financial report (frm_Rel_Financeiro) as it runs the cash flow by positions (Posicoes), against a schema of this
''' test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box is
''' answered by closing it.
''' </summary>
Public Class Rel_Financeiro_Fluxo_Caixa_Posicoes_Tests

    ''' <summary>
    ''' March 2026 is asked with the position date typed as 31/02/2026, which is no date; user 1 still has the balance of
    ''' account 4 from an earlier run. The run stops at the check of its fields ("Existem Campos que ainda não Foram
    ''' Válidados. Favor Corrigir!") and the earlier balance is left as it was.
    ''' </summary>
    <Fact>
    Public Sub Data_de_posicao_que_nao_e_data_para_antes_de_limpar_os_saldos()
        Dim Saldos As String() = Nothing
        Dim Mostradas = Tela_Teste.Na_Filial("rel_fin_posicoes_data",
            "CREATE TABLE TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO (CD_USUARIO INT, CD_LANCAMENTO INT); " &
            "CREATE TABLE TMP_SALDO_CONTA_CORRENTE (CD_USUARIO INT, CD_CONTA_CORRENTE INT, VL_ENTRADA NUMERIC(14,2), VL_SAIDA NUMERIC(14,2)); " &
            "INSERT INTO TMP_SALDO_CONTA_CORRENTE VALUES (1, 4, 100, 0)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Rel_Financeiro)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtInicial").Text = "01/03/2026"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "31/03/2026"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txtDataPosicao").Text = "31/02/2026"
                    GetType(frm_Rel_Financeiro).GetMethod("Posicoes", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                End Using
                Saldos = Tela_Teste.Linhas("SELECT CAST(CD_CONTA_CORRENTE AS INT) FROM TMP_SALDO_CONTA_CORRENTE WHERE CD_USUARIO = 1")
            End Sub)
        Assert.Contains("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", Mostradas)
        Assert.Equal({"4"}, Saldos)
    End Sub

End Class
