Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The pre-sale screen (frm_Pre_Venda): the seller a search hands back. Against a schema of this test in the PostgreSQL
''' test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box is answered by closing it.
''' </summary>
Public Class Pre_Venda_Tests

    ''' <summary>
    ''' The seller search hands back seller 7 (JOAO), whose access list names branches 2 and 3 only, while the pre-sale is
    ''' at branch 1: the seller field is flagged and his name cleared, so the pre-sale can't be saved with him.
    ''' </summary>
    <Fact>
    Public Sub Vendedor_sem_acesso_a_filial_e_recusado()
        Dim Erro As String = Nothing, Nome As String = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("pre_venda_vendedor",
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, CD_ALMOXARIFADO INT, X_VENDEDOR INT, DS_FILIAIS_ACESSO VARCHAR(40)); " &
            "INSERT INTO TBL_ENTIDADES VALUES (7, NULL, 1, '2;3')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Dim Erros = Tela_Teste.Principal_Sem_Login()
                Using Tela = Tela_Teste.Desenhada(Of frm_Pre_Venda)()
                    Achar(Of TextBox)(Tela, "txt_Vendedor").Text = "7"
                    Achar(Of Label)(Tela, "lbl_Vendedor").Text = "JOAO"
                    GetType(frm_Pre_Venda).GetMethod("Get_Dados_Vendedor", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                    Erro = Erros.GetError(Achar(Of TextBox)(Tela, "txt_Vendedor"))
                    Nome = Achar(Of Label)(Tela, "lbl_Vendedor").Text
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.NotEqual("", Erro)
        Assert.Equal("", Nome)
    End Sub

End Class
