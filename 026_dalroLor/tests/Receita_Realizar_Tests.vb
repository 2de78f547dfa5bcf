Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The revenue-to-realise screen (frm_Receita_Realizar): the check for an entry of the same keys whose period overlaps
''' the typed one, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated:
''' DBO.), and the value box as the user types into it. Each message box is answered by closing it, which is no "Yes".
''' </summary>
Public Class Receita_Realizar_Tests

    ''' <summary>
    ''' Entry 4 of company 1, branch 1, account 7 and cost center 3, without an employee, runs from 01/03/2026 to
    ''' 31/03/2026. A new entry of the same keys from 15/02/2026 to 15/04/2026 contains it: the overlap is found and
    ''' offered, so no second entry is saved.
    ''' </summary>
    <Fact>
    Public Sub Periodo_que_contem_um_lancamento_existente_e_sobreposto()
        Dim Sobreposto As Boolean
        Dim Mostradas = Tela_Teste.Na_Filial("receita_periodo",
            "CREATE TABLE SEL_RECEITA_REALIZAR (CD_ID INT, CD_EMPRESA INT, CD_FILIAL INT, CD_CONTA_GERENCIAL INT, CD_CENTRO_CUSTO INT, " &
            "CD_ENTIDADE INT, DT_INICIO TIMESTAMP, DT_FIM TIMESTAMP); " &
            "INSERT INTO SEL_RECEITA_REALIZAR VALUES (4, 1, 1, 7, 3, NULL, '2026-03-01', '2026-03-31')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Receita_Realizar)()
                    Achar(Of TextBox)(Tela, "txt_Empresa").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_Filial").Text = "1"
                    Achar(Of TextBox)(Tela, "txtContaGerencial").Text = "7"
                    Achar(Of TextBox)(Tela, "txt_Centro_Custo").Text = "3"
                    Achar(Of TextBox)(Tela, "txt_DtInicio").Text = "15/02/2026"
                    Achar(Of TextBox)(Tela, "txt_DtFim").Text = "15/04/2026"
                    Achar(Of TextBox)(Tela, "txt_VlReceitaRealizar").Text = "250,00"
                    Sobreposto = CBool(GetType(frm_Receita_Realizar).GetMethod("Verifica_Periodo_Existente", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing))
                End Using
            End Sub)
        Assert.True(Sobreposto)
        Assert.Single(Mostradas)
        Assert.Contains("lançamento 4", Mostradas(0))
    End Sub

    ''' <summary>
    ''' The user empties the value box and types 5: the key is taken.
    ''' </summary>
    <Fact>
    Public Sub Valor_vazio_aceita_o_primeiro_digito()
        Dim Tecla As New KeyPressEventArgs("5"c)
        Tela_Teste.Executar(
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Receita_Realizar)()
                    Dim Valor = Achar(Of TextBox)(Tela, "txt_VlReceitaRealizar")
                    Tela.ActiveControl = Valor
                    Valor.Text = ""
                    Tela_Teste.Levantar(Valor, "OnKeyPress", Tecla)
                End Using
            End Sub)
        Assert.False(Tecla.Handled)
        Assert.Equal("5"c, Tecla.KeyChar)
    End Sub

End Class
