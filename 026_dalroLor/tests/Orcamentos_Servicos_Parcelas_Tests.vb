Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The service lines of a quote (frm_Orcamentos_Servicos) and its instalments (frm_Orcamentos_Parcelas), against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class Orcamentos_Servicos_Parcelas_Tests

    Private Const Esquema As String = "orcamentos_servicos_parcelas_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Acao()
            End Sub)
    End Function

    Private Shared Sub Rodar(Tela As Form, Metodo As String)
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Sub

    ''' <summary>
    ''' Quote 5 keeps service items 3 and 1, stored in that order, after item 2 was deleted: renumbering gives item 1 to
    ''' the service that had 1 and item 2 to the one that had 3, each service its own number.
    ''' </summary>
    <Fact>
    Public Sub Renumerar_servicos_guardados_fora_de_ordem_da_um_numero_a_cada_servico()
        Dim Itens As String() = Nothing
        Dim Mensagens = Com_Banco("CREATE TABLE TBL_ORCAMENTOS_SERVICOS (CD_ORCAMENTO INT, CD_ITEM INT, DS_SERVICO VARCHAR(20)); " &
                                  "INSERT INTO TBL_ORCAMENTOS_SERVICOS VALUES (5, 3, 'PINTURA'); " &
                                  "INSERT INTO TBL_ORCAMENTOS_SERVICOS VALUES (5, 1, 'MONTAGEM')",
            Sub()
                Using Tela As New frm_Orcamentos_Servicos
                    Achar(Of TextBox)(Tela, "ed_Orcamento").Text = "5"
                    Rodar(Tela, "Atualiza_Item")
                End Using
                Itens = Tela_Teste.Linhas("SELECT DS_SERVICO || ' ' || CD_ITEM FROM TBL_ORCAMENTOS_SERVICOS ORDER BY DS_SERVICO")
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"MONTAGEM 1", "PINTURA 2"}, Itens)
    End Sub

    ''' <summary>
    ''' A branch with quantities of no decimals and unit prices of two: 2 of a service of 10,55 in the quote's currency
    ''' make a currency total of 21,10, the unit price keeping its cents.
    ''' </summary>
    <Fact>
    Public Sub Total_em_moeda_usa_o_preco_em_moeda_com_os_centavos()
        Dim Unitario As String = Nothing, Total As String = Nothing
        Dim Mensagens = Com_Banco("SELECT 1",
            Sub()
                Using Tela As New frm_Orcamentos_Servicos
                    GetType(frm_Orcamentos_Servicos).GetField("Numero_Casas_Decimais_Quantidade", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, 0)
                    GetType(frm_Orcamentos_Servicos).GetField("Numero_Casas_Decimais_Vl_Unitario", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, 2)
                    Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "2"
                    Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "10,55"
                    Achar(Of TextBox)(Tela, "txt_VlUnitario_Moeda").Text = "10,55"
                    Rodar(Tela, "Formata_Campos")
                    Unitario = Achar(Of TextBox)(Tela, "txt_VlUnitario_Moeda").Text
                    Total = Achar(Of TextBox)(Tela, "ed_VlTotal_Moeda").Text
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal(10.55D, Decimal.Parse(Unitario, New CultureInfo("pt-BR")))
        Assert.Equal(21.1D, Decimal.Parse(Total, New CultureInfo("pt-BR")))
    End Sub

    ''' <summary>
    ''' Quote 7 keeps instalments 1 and 3 after instalment 2 was deleted: renumbering makes them instalments 1 and 2.
    ''' </summary>
    <Fact>
    Public Sub Renumerar_parcelas_apos_excluir_uma_fecha_a_sequencia()
        Dim Parcelas As String() = Nothing
        Dim Mensagens = Com_Banco("CREATE TABLE Parcelas_Orcamento (ID INT, Parcela INT, Orcamento_Nr VARCHAR(10), Valor_Parcela NUMERIC); " &
                                  "INSERT INTO Parcelas_Orcamento VALUES (10, 1, '7', 50); " &
                                  "INSERT INTO Parcelas_Orcamento VALUES (12, 3, '7', 50)",
            Sub()
                Using Tela As New frm_Orcamentos_Parcelas
                    Achar(Of TextBox)(Tela, "ed_Orcamento").Text = "7"
                    Rodar(Tela, "Atualiza_Numero_Parcelas")
                End Using
                Parcelas = Tela_Teste.Linhas("SELECT ID || ' ' || Parcela FROM Parcelas_Orcamento ORDER BY ID")
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"10 1", "12 2"}, Parcelas)
    End Sub

End Class
