Imports System.Reflection
Imports dalroLor

''' <summary>
''' The counter quote screen (frm_Orcamentos_Balcao): the purchase order check and the check of settled payments before
''' a cancellation, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated:
''' DBO., WITH (NOLOCK)). Each message box is answered by closing it.
''' </summary>
Public Class Orcamentos_Balcao_Ordem_Compra_Cancelamento_Tests

    Private Const Esquema As String = "orcamentos_balcao_ordem_compra_cancelamento_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto, Acao)
    End Function

    Private Shared Function Chamar(Tela As frm_Orcamentos_Balcao, Nome As String, ParamArray Argumentos() As Object) As Object
        Return GetType(frm_Orcamentos_Balcao).GetMethod(Nome, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Function

    ''' <summary>
    ''' Client 7's quote 10 already holds the orders "OC-1;OC-2;OC-3": the order OC-2 typed again for that client is found
    ''' as already linked, though it stands between two others.
    ''' </summary>
    <Fact>
    Public Sub Ordem_de_compra_no_meio_da_lista_de_outro_orcamento_do_cliente_e_achada()
        Dim Repetida As Boolean
        Com_Banco("CREATE TABLE TBL_ORCAMENTOS (CD_ORCAMENTO INT, NR_ORDEM_COMPRA VARCHAR(100), CD_ENTIDADE INT); " &
                  "INSERT INTO TBL_ORCAMENTOS VALUES (10, 'OC-1;OC-2;OC-3', 7)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Orcamentos_Balcao)()
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "7"
                    Achar(Of TextBox)(Tela, "txt_NrOrdemCompra").Text = "OC-2"
                    Repetida = CBool(Chamar(Tela, "Verifica_Ordem_Compra"))
                End Using
            End Sub)
        Assert.True(Repetida)
    End Sub

    ''' <summary>
    ''' The query of settled payments of invoice 5 fails (here its views are missing): the check answers something other
    ''' than the empty text that lets the invoice and the quote be cancelled.
    ''' </summary>
    <Fact>
    Public Sub Falha_ao_ler_as_baixas_nao_libera_o_cancelamento()
        Dim Resposta As String = ""
        Com_Banco("SELECT 1",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Orcamentos_Balcao)()
                    Resposta = CStr(Chamar(Tela, "verificaBaixasCancelamento", "5"))
                End Using
            End Sub)
        Assert.False(Resposta = "")
    End Sub

End Class
