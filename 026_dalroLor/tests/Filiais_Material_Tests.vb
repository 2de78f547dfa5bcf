Imports System.ComponentModel
Imports dalroLor

''' <summary>
''' A material limited to a ';' list of branches (CD_FILIAL_MATERIAL), typed by its code on branch 1's lots screen
''' (frm_Lotes), against a schema of this test in the PostgreSQL test database.
''' </summary>
Public Class Filiais_Material_Tests

    Private Const Esquema As String = "filiais_material_teste"

    ''' <summary>
    ''' Product 5 limited to the branches of Lista: on branch 1 it is found only when 1 is one of the list's codes,
    ''' not when a code merely contains the digit (10, 11, 21).
    ''' </summary>
    <Theory>
    <InlineData("10;11", False)>
    <InlineData("21;5", False)>
    <InlineData("2;1", True)>
    <InlineData("1;5", True)>
    <InlineData("3;1;4", True)>
    Public Sub Produto_limitado_a_filiais_so_e_aceito_na_filial_da_lista(Lista As String, Aceito As Boolean)
        Dim Validacao As New CancelEventArgs
        Dim Descricao As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Tela_Teste.Em_Esquema(Esquema, "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, CD_CODBARRA VARCHAR(20), CD_SUBGRUPO INT, " &
                                              "DS_SUBGRUPO VARCHAR(50), DS_MATERIAL VARCHAR(50), CD_FILIAL_MATERIAL VARCHAR(20)); " &
                                              "INSERT INTO SEL_MATERIAIS VALUES (5, '7890000000005', 1, 'SUBGRUPO', 'PRODUTO LIMITADO', '" & Lista & "')",
                    AddressOf Tela_Teste.Sem_Dialeto,
                    Sub()
                        Variaveis.Codigo_Filial = 1
                        Variaveis.Codigo_Usuario = 1
                        Variaveis.txt_DescCampo = ""
                        Using Tela As New frm_Lotes
                            Dim Produto = Achar(Of TextBox)(Tela, "txt_Produto")
                            Produto.Text = "5"
                            Levantar(Produto, "OnValidating", Validacao)
                            Descricao = Achar(Of Label)(Tela, "lbl_Produto").Text
                        End Using
                    End Sub)
            End Sub)
        Assert.Equal(Not Aceito, Validacao.Cancel)
        Assert.Equal(Aceito, Descricao = "PRODUTO LIMITADO")
    End Sub

End Class
