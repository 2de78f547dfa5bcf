Imports System.IO
Imports System.Reflection
Imports dalroLor

''' <summary>
''' The financial import file (ImportacaoFinanceira) as the import screen reads it before it writes anything. The
''' object is made without its field initializers (its import date asks the server for GETDATE, which the test
''' database's data context lacks) and reads the file through InicializarObjeto, as its constructors do.
''' </summary>
Public Class Importacao_Financeira_Tests

    ''' <summary>
    ''' The user imports a file whose first payment line has "X" as its document number, followed by a valid payment
    ''' line: the import is not marked finished, so the screen writes none of it.
    ''' </summary>
    <Fact>
    Public Sub Linha_com_erro_seguida_de_linha_valida_nao_finaliza_a_importacao()
        Dim Arquivo = Path.Combine(Path.GetTempPath(), "i91d_importacao_financeira.txt")
        File.WriteAllLines(Arquivo, {"A|12345678901||||X|1|100|||20240105",
                                     "A|12345678901||||2|1|100|||20240105"})
        Dim Finalizada As Boolean = True
        Try
            Dim Mensagens = Tela_Teste.Executar(
                Sub()
                    Tela_Teste.Principal_Sem_Login()
                    Try
                        Dim Importacao = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(ImportacaoFinanceira)), ImportacaoFinanceira)
                        GetType(ImportacaoFinanceira).GetMethod("InicializarObjeto", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Importacao, {Arquivo})
                        Finalizada = Importacao.ImportacaoFinalizada
                    Finally
                        Tela_Teste.Definir_Principal(Nothing)
                    End Try
                End Sub)
            Assert.Empty(Mensagens)
        Finally
            File.Delete(Arquivo)
        End Try
        Assert.False(Finalizada)
    End Sub

End Class
