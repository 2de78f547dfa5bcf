' Fills the invoice's currency fields. A numeric CodigoMoeda is run through the currency box's own
' validation. Otherwise a quote found by a query supplies the code, description and rate, and the
' currency total is then recomputed.
Imports System.ComponentModel
Imports System.Reflection
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Servico

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub CarregarMoedaTalroLix()
        ' A numeric code wins: the validation handler is called directly with no event arguments,
        ' and the query is skipped.
        If IsNumeric(CodigoMoeda) Then
            txt_Moeda.Text = CodigoMoeda
            txt_Moeda_Validating(txt_Moeda, Nothing)
            Return
        End If

        Dim cotacaoMoeda As Object = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(RetornarSqlPesquisaCotacaoMoeda)

        ' When no quote row is found, every currency field keeps its current value.
        If cotacaoMoeda Is Nothing Then
            Return
        End If

        txt_Moeda.Text = cotacaoMoeda.CD_MOEDA
        lbl_Moeda.Text = cotacaoMoeda.DS_MOEDA
        txt_VlCotacao.Text = Format(cotacaoMoeda.VL_COTACAO, "standard")
        ' Needs txt_VlCotacao to be filled first, since the total divides by it.
        CalcularTotalMoeda()
    End Sub
End Class
