' Looks up acerto financeiro operations through SQL built at run time. VerificarOperacaoInformada
' checks the operation code typed into a text box against the current branch, the current user's
' permission list and an optional movement type. It fills the paired name control and marks the
' code box through the main form's ErrorProvider. RetornarOperacoesAcertoFinanceiro gathers the
' operation codes used by one acerto across four detail tables. Both methods turn a code that does
' not parse as Long into SQL NULL, so the equality test matches no row.
Namespace AcertoFinanceiro
    Public Class Biblioteca
        Public Shared Function VerificarOperacaoInformada(ByRef campoCodigo As TextBox,
                                                      ByRef campoNome As Control,
                                                      tipoMovimentacao As TipoMovimentacao,
                                                      Optional campoObrigatorio As Boolean = True)

            Dim sql As New Text.StringBuilder
            Dim codigoOperacao As Long

            sql.AppendLine("SELECT DS_DESCRICAO ")
            sql.AppendLine("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO ")

            'se permitir o usuário utilizar tudo
            If Busca_Count("TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO", $"CD_USUARIO = {Codigo_Usuario}") > 0 Then
                sql.AppendLine("INNER JOIN TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO ON TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO = TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO.CD_OPERACAO AND ")
                sql.AppendLine($"                                                                                          TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO.CD_USUARIO = {Codigo_Usuario} ")
            End If

            ' This join is always applied, so an operation not linked to Codigo_Filial yields no
            ' description.
            sql.AppendLine("INNER JOIN TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_FILIAIS_PERMITIDAS ON TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_FILIAIS_PERMITIDAS.CD_OPERACAO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO AND ")
            sql.AppendLine($"                                                                          TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO_FILIAIS_PERMITIDAS.CD_FILIAL = {Codigo_Filial} ")

            ' The text "12" with Nenhum gives "CD_OPERACAO = 12" and no type filter. The text
            ' "abc" gives "= NULL", which is never true, so no row comes back. Any other movement
            ' type adds a filter on the enum's GetHashCode value.
            sql.AppendLine($"WHERE TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO = {If(Long.TryParse(campoCodigo.Text, codigoOperacao), codigoOperacao.ToString(), "NULL")} {If(tipoMovimentacao <> TipoMovimentacao.Nenhum, $" AND NR_TIPO_MOVIMENTACAO = {tipoMovimentacao.GetHashCode()} ", "")} ")

            campoNome.Text = Funcoes.retornarValorConsulta(Of String)(sql.ToString(), "", False)

            ' A blank name means the code was unknown, not permitted or unparsable, so the code is
            ' cleared to keep code and name in step.
            If String.IsNullOrWhiteSpace(campoNome.Text) Then
                campoCodigo.Text = ""
            End If

            ' This runs after the clearing above, so a rejected required code leaves the box empty
            ' with the required-field message; an empty message clears any earlier error.
            Call Provider_Erro(frm_Principal.ErrorProvider,
                                campoCodigo,
                                If((IsNumeric(campoCodigo.Text) OrElse
                                    Not campoObrigatorio),
                                    "",
                                   "Campo Obrigatório"),
                                ErrorIconAlignment.MiddleLeft)

        End Function

        Public Shared Function RetornarOperacoesAcertoFinanceiro(codigoAcerto As String) As ICollection(Of Integer)
            Dim repositorio As New Mivorio.Empresarial.Repositorio.RepositorioBase
            Dim sql As New Text.StringBuilder
            Dim numeroAcerto As Long
            Dim codigoAcertoSql As String = If(Long.TryParse(codigoAcerto, numeroAcerto), numeroAcerto.ToString(), "NULL")

            sql.AppendLine("SELECT CD_OPERACAO ")
            sql.AppendLine("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CAIXA_CONTA  with(nolock)")
            sql.AppendLine($"WHERE CD_ACERTO_FINANCEIRO = {codigoAcertoSql} ")
            ' UNION drops duplicates, so an operation used in several tables is returned once.
            sql.AppendLine("UNION ")
            sql.AppendLine("SELECT CD_OPERACAO ")
            sql.AppendLine("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES_RECEBIDOS with(nolock) ")
            sql.AppendLine($"WHERE CD_ACERTO_FINANCEIRO = {codigoAcertoSql} ")
            sql.AppendLine("UNION ")
            sql.AppendLine("SELECT CD_OPERACAO ")
            sql.AppendLine("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS  with(nolock)")
            sql.AppendLine($"WHERE CD_ACERTO_FINANCEIRO = {codigoAcertoSql} ")
            sql.AppendLine("UNION ")
            sql.AppendLine("SELECT CD_OPERACAO ")
            sql.AppendLine("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES  with(nolock)")
            sql.AppendLine($"WHERE CD_ACERTO_FINANCEIRO = {codigoAcertoSql} ")

            Return repositorio.BuscarTodosPorQuery(Of Integer)(sql.ToString)
        End Function


    End Class
End Namespace
