Partial Public Class frm_Notas_Faturamento_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field of the permissions table (Usuarios_Permissoes, opened in Get_Permissao_User_OLD next
    ''' to Consultar, Incluir and Alterar) that allows printing.
    ''' </summary>
    Private Const CAMPO_TB_PERMISSOES__RELATORIOS As String = "Relatorios"

    ''' <summary>Reports this screen prints (Centra_Relatorio layouts).</summary>
    Private Const REPORT_NOTAS_FATURAMENTO_PARCELAS As String = "rel_Notas_Faturamento_Parcelas.lay"
    Private Const REPORT_DUPLICATAS_NOTAS_FISCAIS As String = "rel_Duplicata.lay"

    ''' <summary>Messages and status texts of the screen.</summary>
    Private Const MENSAGEM_EDICAO As String = "Salvar Registro?"
    Private Const MENSAGEM_RELATORIOS As String = "Aguarde... Gerando Relatório."
    Private Const MENSAGEM_ALTERAR As String = "Aguarde... Alterando Registro."
    Private Const MENSAGEM_EXCLUSAO As String = "Aguarde... Excluindo Registro."
    Private Const MENSAGEM_ERROR_PROVIDER As String = "Existem Campos Obrigatórios não Informados ou Inválidos."
    Private Const MENSAGEM_GRAVANDO4 As String = "Aguarde... Gravando Registro."
    Private Const cp_Nomes_Colunas As String = "Pronto."

    ''' <summary>SendKeys text that moves the focus on before saving.</summary>
    Private Const TECLA_ENTER As String = "{ENTER}"

    ''' <summary>Entry status codes: closed (invoiced), cancelled.</summary>
    Private Const cp_Fechado As Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Fechado
    Private Const cp_Cancelado As Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Cancelado

    ''' <summary>Name of the calling screen (frm_Detalhamento) that holds a service invoice.</summary>
    Private Const cp_frm_Notas_Faturamento_Tipo_NFS As String = "frm_Notas_Faturamento_NFSe"

    ''' <summary>SQL text of the last lookup, cleared after each use.</summary>
    Private txt_Sql As String = String.Empty

    ''' <summary>
    ''' The screen's error texts are the program's hidden strings, read by key like
    ''' EncodedStrings.Decode; that stand-in returns no plain text.
    ''' </summary>
    Private Function _Mensagens_Erro(ByVal chave As Integer) As String
        Return EncodedStrings.Decode(chave)
    End Function

End Class
