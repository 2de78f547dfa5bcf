Imports System.Reflection
Imports dalroLor

''' <summary>
''' The inbound invoice screen (frm_NotaFiscal_Entrada), as a user drives it, against a schema of this test in the
''' PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). The screen is not shown, so its
''' error reports stay silent; each message box is answered by closing it, which is no "No".
''' </summary>
Public Class NotaFiscal_Entrada_Tests

    Private Const Esquema As String = "notafiscal_entrada_teste"

    ''' <summary>Runs Acao on a new inbound invoice screen, on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Na_Tela(Tabelas As String, Acao As Action(Of frm_NotaFiscal_Entrada)) As List(Of String)
        Return Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Tela_Teste.Em_Esquema(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto,
                    Sub()
                        Variaveis.Codigo_Empresa = 1
                        Variaveis.Codigo_Usuario = 1
                        Using Tela As New frm_NotaFiscal_Entrada
                            Dim Criada = Tela.Handle
                            Acao(Tela)
                        End Using
                    End Sub)
            End Sub)
    End Function

    Private Shared Sub Chamar(Tela As Form, Metodo As String, ParamArray Argumentos As Object())
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Sub

    ''' <summary>
    ''' A user saves a new entry with the branch left empty: the save stops with the message that names the fields
    ''' still to be corrected, not in an error.
    ''' </summary>
    <Fact>
    Public Sub Salvar_sem_filial_mostra_os_campos_a_corrigir()
        Dim Mensagens = Na_Tela("SELECT 1",
            Sub(Tela)
                Achar(Of TextBox)(Tela, "txt_Fornecedor").Text = "5"
                Achar(Of TextBox)(Tela, "txt_Frete").Text = "1"
                Achar(Of TextBox)(Tela, "txt_Filial").Text = ""
                Achar(Of TextBox)(Tela, "txt_Documento").Text = "123"
                Achar(Of TextBox)(Tela, "txt_Especie").Text = "NFE"
                Achar(Of TextBox)(Tela, "txt_Serie").Text = "1"
                Achar(Of TextBox)(Tela, "txt_Carteira").Text = "1"
                Achar(Of TextBox)(Tela, "txt_FrPagto").Text = "1"
                Achar(Of TextBox)(Tela, "txt_Sintegra").Text = "1"
                Achar(Of TextBox)(Tela, "txt_Ordem_Compra").Text = "10"
                Achar(Of TextBox)(Tela, "ed_VlProdutos").Text = "0"
                Chamar(Tela, "Gravar", CByte(0))
            End Sub)
        Assert.Contains(Mensagens, Function(m) m IsNot Nothing AndAlso m.Contains("Existem Campos que ainda não Foram Válidados"))
    End Sub

End Class
