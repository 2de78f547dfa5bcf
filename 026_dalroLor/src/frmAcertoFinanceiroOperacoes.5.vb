' Opens a modal search over financial settlement operations and returns the codes the user picked.
' The single function builds a ParametrosPesquisa with grid columns, base SQL and a filter, hands
' it to frmPesquisaPadraoPraticagem, and reads codigoSelecionados once the dialog closes.
Imports nMivorio.Feed
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.DocumentosEletronicos
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Partial Public Class frmAcertoFinanceiroOperacoes
    Inherits System.Windows.Forms.Form

    Public Function ChamarFormularioPesquisa(filtrarAtivas As Boolean, tipoMovimentacao As TipoMovimentacao, Optional operacoesPermitidas As String = "") As String

        ' A user counts as restricted only when their nonzero code has at least one row in the
        ' permission table; user code 0 is never restricted.
        Dim usuarioTemPermissao = Funcoes.Busca_Count("TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO", $"CD_USUARIO = {Variaveis.Codigo_Usuario}") > 0 AndAlso Variaveis.Codigo_Usuario <> 0

        Dim parametrosPesquisa As New ParametrosPesquisa

        Dim joinOperacoesUsuario As String = $"INNER JOIN TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO ON TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO = TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO.CD_OPERACAO AND
                                                                                                       TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO.CD_USUARIO = {Variaveis.Codigo_Usuario}"


        With parametrosPesquisa
            .tituloFormulario = "Pesquisa de Operações de Acerto Financeiro"

            .AdicionarColunaGrid("Código", "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Empresa", "CD_EMPRESA", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Ativo", "DS_ATIVO", False, 100, False, False, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Tipo de Operação", "DS_TIPO", False, 160, False, False, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Valor Limite Troco", "VL_LIMITE_TROCO", False, 160, True, False, DataGridViewContentAlignment.NotSet)

            .tabelaPesquisa = "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO"

            ' X_ATIVO 1 displays as Inativo and any other value as Ativo; X_TIPO 0 displays as
            ' Pagamento and any other value as Recebimento. The permission join is appended only
            ' for restricted users, limiting rows to their linked operations.
            .sqlPesquisa = $"SELECT TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO, CD_EMPRESA,DS_DESCRICAO, CASE X_ATIVO WHEN 1 THEN 'Inativo' ELSE 'Ativo' end as DS_ATIVO, CASE X_TIPO WHEN 0 THEN 'Pagamento' ELSE 'Recebimento' end as DS_TIPO, VL_LIMITE_TROCO
                                  FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO
                                  {If(usuarioTemPermissao, joinOperacoesUsuario, "")} "


            ' The current company is always required; TipoMovimentacao.Nenhum drops the
            ' movement-type condition, otherwise NR_TIPO_MOVIMENTACAO is compared with the enum's
            ' GetHashCode value.
            .filtroSqlPesquisa = $" (CD_EMPRESA = {Variaveis.Codigo_Empresa}) {If(tipoMovimentacao = TipoMovimentacao.Nenhum, "", $"and (NR_TIPO_MOVIMENTACAO = {tipoMovimentacao.GetHashCode})")} "

            If filtrarAtivas Then
                .filtroSqlPesquisa &= " AND (X_ATIVO = 0) "
            End If

            ' operacoesPermitidas goes verbatim into the IN list, so it must already be a
            ' comma-separated list of codes; an empty string adds no condition.
            If Not (operacoesPermitidas = "") Then
                .filtroSqlPesquisa &= $"AND TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO IN ({operacoesPermitidas})"
            End If
        End With

        Using pesquisaPadrao As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
            ' The shared selection flag is reset before showing, so it starts false for this
            ' search.
            Variaveis.SelecionouRegistroPesquisa = False
            pesquisaPadrao.ShowDialog()

            ' Returning inside Using still disposes the form, after codigoSelecionados has been
            ' read.
            Return pesquisaPadrao.codigoSelecionados
        End Using
    End Function
End Class
