Partial Public Class frm_Requisicao

    ''' <summary>
    ''' The requisition's work order and control number checked on the branch's SKC server, as
    ''' frm_Compras_Ordem_Compra does; the message for the notes goes to Mensagem_AFI_OT ("N": not
    ''' found, "E": server not read, "": found).
    ''' </summary>
    Private Function Verifica_OT_AFI() As String
        Return Consulta_OT_AFI_SKC(Ds_Endereco_Servidor_SKC, Nr_Porta_SKC, Ds_Banco_Dados_SKC, Ds_Usuario_SKC, Ds_Senha_SKC,
                                   X_Obriga_OT, txt_Ordem_Trabalho.Text, X_Obriga_AFI, txt_Nr_Controle.Text, Mensagem_AFI_OT)
    End Function

End Class
