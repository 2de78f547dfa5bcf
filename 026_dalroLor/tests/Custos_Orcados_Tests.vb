Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The budgeted costs screen (frm_Custos_Orcados): the check for an entry of the same keys whose period overlaps the
''' typed one, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO.).
''' Each message box is answered by closing it, which is no "Yes".
''' </summary>
Public Class Custos_Orcados_Tests

    ''' <summary>
    ''' Entry 6 of company 1, branch 1, account 7 and cost center 3, without an employee, runs from 01/03/2026 to
    ''' 31/03/2026. A new entry of the same keys from 15/02/2026 to 15/04/2026 contains it: entry 6 is found and
    ''' offered, so no second entry is saved.
    ''' </summary>
    <Fact>
    Public Sub Periodo_que_contem_um_lancamento_existente_e_sobreposto()
        Dim Encontrado As Integer
        Dim Mostradas = Tela_Teste.Na_Filial("i87e_custos_periodo",
            "CREATE TABLE SEL_CUSTOS_ORCADOS (CD_ID INT, CD_EMPRESA INT, CD_FILIAL INT, CD_CONTA_GERENCIAL INT, CD_CENTRO_CUSTO INT, " &
            "CD_ENTIDADE INT, DT_INICIO TIMESTAMP, DT_FIM TIMESTAMP, VL_ORCADO NUMERIC(12,2)); " &
            "INSERT INTO SEL_CUSTOS_ORCADOS VALUES (6, 1, 1, 7, 3, NULL, '2026-03-01', '2026-03-31', 1000)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Custos_Orcados)()
                    Achar(Of TextBox)(Tela, "txt_Empresa").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_Filial").Text = "1"
                    Achar(Of TextBox)(Tela, "txtContaGerencial").Text = "7"
                    Achar(Of TextBox)(Tela, "txt_Centro_Custo").Text = "3"
                    Achar(Of TextBox)(Tela, "txt_DtInicio").Text = "15/02/2026"
                    Achar(Of TextBox)(Tela, "txt_DtFim").Text = "15/04/2026"
                    Achar(Of TextBox)(Tela, "txt_VlOrcado").Text = "250,00"
                    Encontrado = CInt(GetType(frm_Custos_Orcados).GetMethod("VerificaLancamentoExistenteNoPeriodo", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing))
                End Using
            End Sub)
        Assert.Equal(6, Encontrado)
        Assert.Single(Mostradas)
        Assert.Contains("Lançamento 6", Mostradas(0))
    End Sub

End Class
