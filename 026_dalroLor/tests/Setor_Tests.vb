Imports System.Reflection
Imports dalroLor

''' <summary>
''' The sector screen (frm_Setor) as it saves a sector, against a schema of this test in the PostgreSQL test
''' database.
''' </summary>
Public Class Setor_Tests

    ''' <summary>
    ''' The user saves a new sector "VENDAS" while the sector table can't be opened (the schema has none): the save's
    ''' error goes to the screen's own error report and does not escape the screen.
    ''' </summary>
    <Fact>
    Public Sub Gravacao_que_nao_abre_a_tabela_fica_na_tela()
        Dim Falha = Record.Exception(
            Sub()
                Tela_Teste.Na_Filial("setor_gravar", "CREATE TABLE SEM_SETOR (CD_SETOR INT)", AddressOf Tela_Teste.Sem_Dialeto,
                    Sub()
                        Using Tela = Tela_Teste.Desenhada(Of frm_Setor)()
                            GetType(frm_Setor).GetField("TbSetor", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco})
                            Achar(Of TextBox)(Tela, "txt_Setor").Text = "VENDAS"
                            GetType(frm_Setor).GetMethod("Gravar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {CByte(0)})
                        End Using
                    End Sub)
            End Sub)
        Assert.Null(Falha)
    End Sub

End Class
