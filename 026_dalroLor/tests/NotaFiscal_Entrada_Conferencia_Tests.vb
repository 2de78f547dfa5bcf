Imports System.Reflection
Imports dalroLor

''' <summary>
''' The inbound invoice's goods check (frm_NotaFiscal_Entrada_Conferencia) and its items screen, as a user drives them,
''' against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' Each message box is answered by closing it.
''' </summary>
Public Class NotaFiscal_Entrada_Conferencia_Tests

    Private Const Esquema As String = "notafiscal_entrada_conferencia_teste"

    ''' <summary>
    ''' A filled check or check item saved while its table can't be opened: the save's error handler takes the failure,
    ''' and does not fail a second time on the recordset that never opened (which escaped the screen unhandled).
    ''' </summary>
    <Theory>
    <InlineData(GetType(frm_NotaFiscal_Entrada_Conferencia_Itens), "txt_Produto=5;txt_NrQuantidade=1")>
    <InlineData(GetType(frm_NotaFiscal_Entrada_Conferencia), "txt_Documento=123;txt_Fornecedor=40;txt_DtEmissao=10/03/2026;txt_DtEntrada=12/03/2026")>
    Public Sub Gravacao_que_nao_abre_a_tabela_trata_a_falha_sem_falhar_de_novo(Tipo As Type, Campos As String)
        Dim Escapou As Exception = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Tela_Teste.Em_Esquema(Esquema, "SELECT 1", AddressOf Tela_Teste.Sem_Dialeto,
                    Sub()
                        Using Tela = CType(Activator.CreateInstance(Tipo), Form)
                            For Each Campo In Campos.Split(";"c)
                                Tela_Teste.Achar(Of TextBox)(Tela, Campo.Split("="c)(0)).Text = Campo.Split("="c)(1)
                            Next
                            Try
                                Tipo.GetMethod("Gravar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {CByte(0)})
                            Catch ex As TargetInvocationException
                                Escapou = ex.InnerException
                            End Try
                        End Using
                    End Sub)
            End Sub)
        Assert.Null(Escapou)
    End Sub

End Class
