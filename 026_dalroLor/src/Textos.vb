''' <summary>
''' The named texts some screens read instead of writing them out (frm_Pedidos_Parcelas,
''' frm_ControleEntrega): status-bar descriptions, tool tips and messages, with the same wording the
''' other screens write as literals. Mensagens(N) is the numbered form of frm_Notas_Faturamento_Parcelas,
''' whose strings are hidden like EncodedStrings.Decode: it decodes nothing and returns no plain text.
''' </summary>
Public Module Textos

    Public ReadOnly Descricoes As New Textos_Descricoes
    Public ReadOnly Informacoes As New Textos_Informacoes
    Public ReadOnly Mensagens As New Textos_Mensagens

End Module

Public NotInheritable Class Textos_Descricoes
    Public ReadOnly Property St_Principal_Status_Aguarde As String = "Aguarde..."
    Public ReadOnly Property St_Principal_Status_Pronto As String = "Pronto."
    Public ReadOnly Property St_Principal_Status_Deletando As String = "Aguarde... Excluíndo Dados."
    Public ReadOnly Property St_Principal_Status_Desbloqueando As String = "Aguarde... Desbloqueando Registro."
    Public ReadOnly Property Toolbar_btn_Relatorio_Descricao As String = "Relatório"
End Class

Public NotInheritable Class Textos_Informacoes
    Public ReadOnly Property Toolbar_btn_Relatorio_ToolTip As String = "Imprimir Relatório"
    ''' <summary>The folder the program runs from, on this workstation.</summary>
    Public ReadOnly Property Caminho_Cliente As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property
End Class

Public NotInheritable Class Textos_Mensagens
    ''' <summary>Follows the exception message, before the method name, as in every Trata_Erros call.</summary>
    Public ReadOnly Property ErrorMethod As String = vbNewLine & "Natureza do Evento: "
    Public ReadOnly Property PA_Campo_Invalido As String = "Campo Inválido:"
    Public ReadOnly Property ET_Operacao_Abortada As String = "Operação Abortada!"
    ''' <summary>Mensagem_Padrao's code for the critical (stop) icon.</summary>
    Public ReadOnly Property msgStop As Integer = 1

    ''' <summary>Hidden numbered strings: no plain text is returned.</summary>
    Default Public ReadOnly Property Item(ByVal chave As Integer) As String
        Get
            Return String.Empty
        End Get
    End Property
End Class
