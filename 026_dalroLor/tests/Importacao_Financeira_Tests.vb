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
        Dim Arquivo = Path.Combine(Path.GetTempPath(), "importacao_financeira.txt")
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

    ''' <summary>
    ''' The user posted titles with cost centre 7, then cleared the cost centre and posts a title again: the posting
    ''' goes without a cost centre.
    ''' </summary>
    <Fact>
    Public Sub Baixa_sem_centro_de_custo_depois_de_uma_com_centro_nao_leva_o_anterior()
        Dim Baixa As New Baixa_Gravada With {.Cd_CentroCusto = 7}
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-BR")
                Tela_Teste.Principal_Sem_Login()
                System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")
                Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(Funcoes).TypeHandle)
                Tela_Teste.Em_Esquema("importacao_financeira_teste", "CREATE TABLE TBL_VAZIA (A INT)", AddressOf Tela_Teste.Sem_Dialeto,
                    Sub()
                        ' The server's date is read on the program's connection entry, whose search path is public.
                        ConexaoBd.CnBanco.Execute("CREATE OR REPLACE FUNCTION public.GETDATE () RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'")
                        Try
                            Using Tela As New frm_Importacao_Financeira
                                Tela.CreateControl()
                                Tela_Teste.Definir(Tela, "Lancamento", Baixa)
                                Dim Desdobramentos = GetType(frm_Importacao_Financeira).GetField("DesdobramentosCustos", BindingFlags.Instance Or BindingFlags.NonPublic)
                                Desdobramentos.SetValue(Tela, Activator.CreateInstance(Desdobramentos.FieldType))
                                Tela_Teste.Achar(Of TextBox)(Tela, "txt_Centro_Custo").Text = ""
                                Dim Grade = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                                Dim Linha = Grade.Rows(Grade.Rows.Add())
                                Linha.Cells("X_IMPORTAR").Value = True
                                Linha.Cells("X_LOCALIZADO").Value = True
                                Linha.Cells("Cd_Conta_Contabil").Value = 1
                                Linha.Cells("Cd_Historico_Lancamento").Value = 1
                                Tela_Teste.Chamar(Tela, "btn_Baixar_Titulos_Selecionados_Click", Nothing, EventArgs.Empty)
                            End Using
                        Finally
                            ConexaoBd.CnBanco.Execute("DROP FUNCTION IF EXISTS public.GETDATE ()")
                        End Try
                    End Sub)
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({0}, Baixa.Centros.ToArray())
    End Sub

    ''' <summary>A payables posting that keeps the cost centre of each posting it is asked for, and writes nothing.</summary>
    Private Class Baixa_Gravada
        Inherits BaixaContasAPagar
        Public ReadOnly Centros As New List(Of Integer)
        Public Overrides Function BaixarFinanceiro(LancamentoDeBaixa As IBaixa) As Boolean
            Centros.Add(LancamentoDeBaixa.Cd_CentroCusto)
            Return True
        End Function
    End Class

End Class
