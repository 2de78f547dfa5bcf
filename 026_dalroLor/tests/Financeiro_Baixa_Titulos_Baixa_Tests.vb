Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The single title settlement dialog (frm_Financeiro_Baixa_Titulos_Baixa) as its designer builds it, in pt-BR, with
''' the main window built (Tela_Teste.Na_Filial), on the test database (SQL Server's dialect translated: DBO.,
''' WITH (NOLOCK), ISNULL).
''' </summary>
Public Class Financeiro_Baixa_Titulos_Baixa_Tests

    ''' <summary>
    ''' With the show-advances-of-all-branches option on, a customer's advances received are 100,00 in this branch's
    ''' account 10 and 50,00 in branch 2's account 11: the open advance balance of a receivable settlement is 150,00.
    ''' </summary>
    <Fact>
    Public Sub Saldo_de_adiantamento_soma_todas_as_filiais_e_contas()
        Dim Saldo As String = ""
        Dim Anterior As Boolean = Variaveis.X_Exibir_Adiantamentos_Todas_Filiais
        Dim Mensagens = Tela_Teste.Na_Filial("baixa_titulos_adiantamentos",
            "CREATE TABLE TBL_ENTIDADES_ADIANTAMENTOS (CD_EMPRESA INT, CD_FILIAL INT, CD_ENTIDADE INT, X_ADTO_CLIENTE INT, X_ADTO_FORNECEDOR INT, " &
            "VL_ENTRADA NUMERIC(14,2), VL_SAIDA NUMERIC(14,2), CD_CONTA_CORRENTE_ENTRADA INT, CD_CONTA_CORRENTE_SAIDA INT); " &
            "INSERT INTO TBL_ENTIDADES_ADIANTAMENTOS VALUES (1, 1, 7, 1, 0, 100, 0, 10, 10), (1, 2, 7, 1, 0, 50, 0, 11, 11)",
            Function(Sql) Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "\bISNULL\(", "COALESCE(", RegexOptions.IgnoreCase),
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = True
                Try
                    Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Baixa_Titulos_Baixa)()
                        Tela_Teste.Achar(Of Control)(Tela, "lab_Origem").Text = "CR - CONTAS A RECEBER"
                        Tela_Teste.Achar(Of Control)(Tela, "ed_Entidade").Text = "7"
                        Dim Argumentos As Object() = {"0,00"}
                        Tela_Teste.Chamar(Tela, "Valor_Adto_Inferior", Argumentos)
                        Saldo = CStr(Argumentos(0))
                    End Using
                Finally
                    Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = Anterior
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal("150,00", Saldo)
    End Sub

End Class
