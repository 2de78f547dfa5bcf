Imports System.Reflection
Imports dalroLor

''' <summary>
''' The serial numbers of a requisition item (frm_Requisicao_Itens_Numero_Serie), against a schema of this test in the
''' PostgreSQL test database. The screen is not shown; each message box is answered by closing it, which is no "Yes".
''' </summary>
Public Class Requisicao_Itens_Numero_Serie_Tests

    ''' <summary>The messages shown when a user who may change serials closes the screen, with Editar as given.</summary>
    Private Shared Function Fechar(Editar As Boolean) As List(Of String)
        Return Tela_Teste.Na_Filial("serie_fechar", "CREATE TABLE SEM_USO (CD INT)", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Requisicao_Itens_Numero_Serie)()
                    Dim Permissoes As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT TRUE AS X_INCLUIR, TRUE AS X_EXCLUIR, TRUE AS X_ALTERAR")
                    GetType(frm_Requisicao_Itens_Numero_Serie).GetField("TbPermissoes", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, Permissoes)
                    Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Editar", True)(0).Enabled = Editar
                    GetType(frm_Requisicao_Itens_Numero_Serie).GetMethod("frm_Requisicao_Itens_Numero_Serie_FormClosing", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {Tela, New FormClosingEventArgs(CloseReason.UserClosing, False)})
                End Using
            End Sub)
    End Function

    ''' <summary>
    ''' The user closes the screen while typing a serial (Editar disabled, as Novo and Alterar leave it): it asks whether
    ''' to save. Closing while a saved serial is only shown (Editar enabled) asks nothing.
    ''' </summary>
    <Fact>
    Public Sub Fechar_pergunta_se_salva_durante_a_edicao_e_nao_com_a_serie_salva()
        Assert.Contains(Fechar(False), Function(Mensagem) Mensagem.Contains("não salvo."))
        Assert.Empty(Fechar(True))
    End Sub

End Class
