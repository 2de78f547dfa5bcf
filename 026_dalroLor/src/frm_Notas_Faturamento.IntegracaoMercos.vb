' Removes this entry's titles from the Mercos integration. It reads the order configuration of the
' session's company and branch for the application and company keys, builds the Mercos client with
' them and the session period, and asks it to exclude by the entry code in lbl_Cod.
Imports dalroLor.Variaveis
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub IntegrarExcluirTitulosIntegracaoMercos()

        frm_Principal.st_Status.Text = "Aguarde... Excluindo integração Mercos."

        Dim configuracaoPedido As Mivorio.Empresarial.Entities.Faturamento.Pedidos.ConfiguracaoPedido = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Mivorio.Empresarial.Entities.Faturamento.Pedidos.ConfiguracaoPedido)($"CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}")

        Dim mobile As New Mivorio.MercosMobile.MercosMobile(CInt(Codigo_Empresa), CInt(Codigo_Filial), DataInicial, DataFinal, CInt(Codigo_Usuario), configuracaoPedido.MobileChaveAplicacao, configuracaoPedido.MobileChaveEmpresa, _bancoContexto, True)

        ' Only the entry code is given; the second argument stays Nothing.
        mobile.IntegrarExcluirTitulosPorLancamentoOuFaturamento(New Integer?(CInt(lbl_Cod.Text)), Nothing)

    End Sub
End Class
