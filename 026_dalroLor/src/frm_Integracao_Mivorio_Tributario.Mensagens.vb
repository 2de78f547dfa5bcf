Partial Public Class frm_Integracao_Mivorio_Tributario

    ' Textos das mensagens e da barra de status desta tela.
    Private Const Tem_Certeza As String = "Tem Certeza que Deseja Continuar?"
    Private Const Integracao_OK As String = "Integração Concluída com Sucesso!"
    Private Const Nenhum_reg_encontrado As String = "Nenhum Registro Encontrado!"
    Private Const Voce_esta_no As String = "Você está no "
    Private Const Tela_Entidades As String = "Cadastro de Entidades."
    Private Const ttProvider As String = "Código da Entidade."
    ''' <summary>The screen the entity search is opened for (its column and filter configuration).</summary>
    Private Const Pesquisa_Entidade As String = "frm_Clientes"

End Class
