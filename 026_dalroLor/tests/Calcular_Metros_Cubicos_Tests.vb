Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The measurement calculator (frm_Calcular_Metros_Cubicos) as its designer builds it, in pt-BR, called from the
''' counter quote screen (frm_Orcamentos_Balcao, made the program's default instance), with the main window built on
''' a schema of this test in the PostgreSQL test database. Each message box is read and closed.
''' </summary>
Public Class Calcular_Metros_Cubicos_Tests

    Private Shared ReadOnly Cultura As New CultureInfo("pt-BR")

    ''' <summary>Runs Acao with the calculator and its caller, the counter quote screen.</summary>
    Private Shared Sub Com_Calculadora(Acao As Action(Of frm_Calcular_Metros_Cubicos, frm_Orcamentos_Balcao))
        Tela_Teste.Na_Filial("calcular_metros_cubicos", "CREATE TABLE SEM_TABELA (CD INT)", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = Cultura
                Dim Forms = Tela_Teste.Formularios()
                Dim Padrao = Forms.GetType().GetField("m_frm_Orcamentos_Balcao", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                Using Balcao = Tela_Teste.Desenhada(Of frm_Orcamentos_Balcao)(), Calculadora = Tela_Teste.Desenhada(Of frm_Calcular_Metros_Cubicos)()
                    Padrao.SetValue(Forms, Balcao)
                    Try
                        Variaveis.frm_Chamou = "frm_Orcamentos_Balcao"
                        Acao(Calculadora, Balcao)
                    Finally
                        Padrao.SetValue(Forms, Nothing)
                        Variaveis.frm_Chamou = ""
                        Metragem.Clear()
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>Weight mode with these measurements typed, the quote's unit price 10, then Calcular pressed.</summary>
    Private Shared Sub Calcular_Peso(Calculadora As Form, Balcao As Form, Quantidade As String, Comprimento As String, Densidade As String)
        Tela_Teste.Definir(Calculadora, "X_Quantidade_Peso", True)
        For Each Campo In {"txt_NrLargura", "txt_NrEspessura", "txt_NrCorte", "txt_NrIndicePeso", "txt_NrAltura"}
            Tela_Teste.Achar(Of TextBox)(Calculadora, Campo).Text = "0"
        Next
        Tela_Teste.Achar(Of TextBox)(Calculadora, "txt_NrQuantidade").Text = Quantidade
        Tela_Teste.Achar(Of TextBox)(Calculadora, "txt_NrComprimento").Text = Comprimento
        Tela_Teste.Achar(Of TextBox)(Calculadora, "txt_NrDensidade").Text = Densidade
        Tela_Teste.Achar(Of TextBox)(Balcao, "txt_VlUnitario").Text = "10"
        Tela_Teste.Chamar(Calculadora, "cmd_Calcular_Calcular_Click", Calculadora, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Weight mode, quantity and cut left at 0, length 3 and density 7,85: the quote gets the weight 3 × 7,85 = 23,55,
    ''' not 0.
    ''' </summary>
    <Fact>
    Public Sub Peso_sem_quantidade_nem_corte_e_o_produto_das_medidas()
        Dim Quantidade As String = ""
        Com_Calculadora(Sub(Calculadora, Balcao)
                            Calcular_Peso(Calculadora, Balcao, "0", "3", "7,85")
                            Quantidade = Tela_Teste.Achar(Of TextBox)(Balcao, "txt_NrQuantidade").Text
                        End Sub)
        Assert.Equal(23.55D, Decimal.Parse(Quantidade, Cultura))
    End Sub

    ''' <summary>
    ''' Weight mode for the counter quote, 2 pieces, length 3, density 7,85 at 10 each: the weight 47,1 already holds the
    ''' length, so the total is 471, not 1413.
    ''' </summary>
    <Fact>
    Public Sub Total_do_orcamento_balcao_por_peso_nao_multiplica_o_comprimento_de_novo()
        Dim Total As String = ""
        Com_Calculadora(Sub(Calculadora, Balcao)
                            Calcular_Peso(Calculadora, Balcao, "2", "3", "7,85")
                            Total = Tela_Teste.Achar(Of TextBox)(Balcao, "ed_VlTotal").Text
                        End Sub)
        Assert.Equal(471D, Math.Round(Decimal.Parse(Total, Cultura), 2))
    End Sub

    ''' <summary>
    ''' A product sold in whole units, pieces of 2 × 1,5: an area of 10 needs 3,33 pieces, so the quantity is 4 (rounded
    ''' up, as a typed quantity is), not 3, which would not cover the area.
    ''' </summary>
    <Fact>
    Public Sub Area_em_unidades_inteiras_arredonda_a_quantidade_para_cima()
        Dim Quantidade As String = ""
        Com_Calculadora(Sub(Calculadora, Balcao)
                            Tela_Teste.Definir(Calculadora, "xRealizarCalculoAreaTotal", True)
                            Tela_Teste.Definir(Calculadora, "xUnidadeInteira", True)
                            Tela_Teste.Achar(Of TextBox)(Calculadora, "txt_NrAltura").Text = "2"
                            Tela_Teste.Achar(Of TextBox)(Calculadora, "txt_NrLargura").Text = "1,5"
                            Tela_Teste.Sair_Do_Campo(Tela_Teste.Achar(Of TextBox)(Calculadora, "txt_NrAreaAtendida"), "10")
                            Quantidade = Tela_Teste.Achar(Of TextBox)(Calculadora, "txt_NrQuantidade").Text
                        End Sub)
        Assert.Equal(4D, Decimal.Parse(Quantidade, Cultura))
    End Sub

End Class
