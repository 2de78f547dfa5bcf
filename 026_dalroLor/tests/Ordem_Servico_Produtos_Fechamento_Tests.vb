Imports System.Reflection
Imports dalroLor

''' <summary>
''' Closing a service order's item screen (frm_Ordem_Servico_Produtos) while it is in edit mode, with the order screens
''' it reads the order's status from designer-built and made the program's frm_Ordem_Servico and
''' frm_Ordem_Servico_Simplificado. Each message box is answered by closing it.
''' </summary>
Public Class Ordem_Servico_Produtos_Fechamento_Tests

    Private Const Esquema As String = "osprod_2"

    Private Shared Function Propriedade(Tela As Form, Nome As String) As Object
        Return Tela.GetType().GetProperty(Nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela)
    End Function

    ''' <summary>
    ''' The item screen of an order with status 7 (grouped), opened from the full order screen while the simplified one
    ''' shows no order, is closed in edit mode by a user who may alter items: it closes with no save prompt.
    ''' </summary>
    <Fact>
    Public Sub Item_de_ordem_agrupada_aberto_pela_ordem_completa_fecha_sem_perguntar()
        Dim Cancelado As Boolean = True
        Dim Mensagens = Tela_Teste.Na_Filial(Esquema, "SELECT 1", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Dim Forms = Tela_Teste.Formularios()
                Dim Completa = Forms.GetType().GetField("m_frm_Ordem_Servico", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                Dim Simplificada = Forms.GetType().GetField("m_frm_Ordem_Servico_Simplificado", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                Using Ordem = Tela_Teste.Desenhada(Of frm_Ordem_Servico)(),
                      Ordem_Simplificada = Tela_Teste.Desenhada(Of frm_Ordem_Servico_Simplificado)(),
                      Tela = Tela_Teste.Desenhada(Of frm_Ordem_Servico_Produtos)()
                    CType(Propriedade(Ordem, "ed_Status"), TextBox).Text = "7"
                    Completa.SetValue(Forms, Ordem)
                    Simplificada.SetValue(Forms, Ordem_Simplificada)
                    Try
                        GetType(frm_Ordem_Servico_Produtos).GetField("frm_Chamou_Item", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, "frm_Ordem_Servico")
                        GetType(frm_Ordem_Servico_Produtos).GetField("TbPermissoes", BindingFlags.Instance Or BindingFlags.NonPublic).
                            SetValue(Tela, ConexaoBd.CnBanco.Execute("SELECT TRUE AS X_INCLUIR, TRUE AS X_EXCLUIR, TRUE AS X_ALTERAR"))
                        CType(Propriedade(Tela, "btn_Editar"), ToolStripButton).Enabled = False
                        Dim Fechamento As New FormClosingEventArgs(CloseReason.UserClosing, False)
                        GetType(frm_Ordem_Servico_Produtos).GetMethod("frm_Ordem_Servico_Produtos_FormClosing", BindingFlags.Instance Or BindingFlags.NonPublic).
                            Invoke(Tela, {Tela, Fechamento})
                        Cancelado = Fechamento.Cancel
                    Finally
                        Completa.SetValue(Forms, Nothing)
                        Simplificada.SetValue(Forms, Nothing)
                    End Try
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.False(Cancelado)
    End Sub

End Class
