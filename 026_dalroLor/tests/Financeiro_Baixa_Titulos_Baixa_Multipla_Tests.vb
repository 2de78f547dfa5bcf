Imports System.Globalization
Imports System.Threading
Imports dalroLor

''' <summary>
''' The multiple title settlement dialog (frm_Financeiro_Baixa_Titulos_Baixa_Multipla) as its designer builds it, in
''' pt-BR, with the main window built (Tela_Teste.Na_Filial).
''' </summary>
Public Class Financeiro_Baixa_Titulos_Baixa_Multipla_Tests

    ''' <summary>
    ''' With advances shown for all branches, customer 7 holds 300,00 on branch 1 (account 5) and 400,00 on branch 2
    ''' (account 6): 700,00 covers the 500,00 selected, so the settlement is not stopped as short of advance.
    ''' </summary>
    <Fact>
    Public Sub Adiantamento_de_todas_as_filiais_e_contas_cobre_o_total()
        Dim Inferior As Object = Nothing
        Tela_Teste.Na_Filial("baixa_multipla_adto",
            "CREATE TABLE TBL_ENTIDADES_ADIANTAMENTOS (CD_EMPRESA INT, CD_FILIAL INT, CD_ENTIDADE INT, X_ADTO_CLIENTE INT, " &
                "CD_CONTA_CORRENTE_SAIDA INT, VL_ENTRADA NUMERIC(14,2), VL_SAIDA NUMERIC(14,2)); " &
            "INSERT INTO TBL_ENTIDADES_ADIANTAMENTOS VALUES (1, 1, 7, 1, 5, 300, 0), (1, 2, 7, 1, 6, 400, 0)",
            Function(Sql) Replace(Tela_Teste.Sem_Dialeto(Sql), "ISNULL(", "COALESCE("),
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = True
                Try
                    Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Baixa_Titulos_Baixa_Multipla)()
                        Tela.CreateControl()
                        Tela_Teste.Achar(Of TabPage)(Tela, "tab_Titulos").Text = "Contas a Receber"
                        Dim Grade = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Titulos")
                        Grade.Rows.Add()
                        Grade.Rows(0).Cells("CD_ENTIDADE").Value = 7
                        Tela_Teste.Achar(Of Label)(Tela, "lbl_VlSaldo_Total_Selecionado").Text = "500,00"

                        Inferior = Tela_Teste.Chamar(Tela, "Valor_Adto_Inferior", New Object() {""})
                    End Using
                Finally
                    Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False
                End Try
            End Sub)
        Assert.False(CBool(Inferior))
    End Sub

End Class
