' Part of the entry-invoice form: it totals the exempted ICMS of the current entry's items and
' handles the menu action that imports an NFC-e. The total reads the entry's items and every CME
' record from the context, then adds each item's exempted amount only when its matching CME has
' the exemption flag set. The menu handler opens the NFC-e import screen through the shared search
' procedure and then calls Localizar.
#Region "Imports"

Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ADODB
Imports AutoMapper
Imports Infragistics.Win
Imports nMivorio.Business.Entidades
Imports nMivorio.TabOrder
Imports nMivorio.Tools
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Compras
Imports Mivorio.Empresarial.BD.Tabelas.Contabilidade
Imports Mivorio.Empresarial.BD.Tabelas.Fiscal
Imports Mivorio.Empresarial.BD.Tabelas.Loja
Imports Mivorio.Empresarial.Entities.Dtos.Financeiro.Parcelas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras.OrdensCompra.Dtos
Imports Mivorio.Empresarial.Negocios.Estoque.RecalculoEstoque.Dtos
Imports Mivorio.Empresarial.Negocios.Fiscal.Nfe.Schemas.ComProducao.DistribuicaoImpostos
Imports Mivorio.Empresarial.Negocios.Frete.MatrizesRelacionamento
Imports Mivorio.Empresarial.Negocios.Frete.MatrizesRelacionamento.Dtos
Imports Mivorio.Empresarial.Negocios.Frete.Schemas.Cte4
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.Empresarial.Utilitarios.Enums.Compras
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports nMivorio
Imports nMivorio.Business.Compras.Objetos
Imports nMivorio.Business.Extensoes
Imports nMivorio.Business.Identificacao
Imports nMivorio.Business.Objetos
Imports nMivorio.Business.Venda.Objetos
Imports nMivorio.Business.Enumeracoes.Objetos
Imports Mivorio.Empresarial.Negocios.Financeiro.Parcelas.Dtos
Imports Mivorio.Empresarial.Negocios.Fiscal.Schemas

#End Region

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Methods"

    Private Function ObterValorIcmsDesonerado() As Decimal
        ' With no entry code there is nothing to look up; Nothing converts to 0D for a Decimal, so
        ' the caller receives zero.
        If String.IsNullOrWhiteSpace(txt_Codigo.Text) Then Return Nothing

        Dim valorIcmsDesonerado = 0D
        ' The null-conditional call lets a missing result become Nothing, which the next check
        ' treats the same as an empty list and returns zero.
        Dim itensNota = _contextoIoc.BuscarTodosRegistros(Of NotaCompraItens)(Function(x) x.CodigoEntrada = txt_Codigo.Text)?.ToList

        If itensNota Is Nothing OrElse itensNota.Count <= 0 Then Return valorIcmsDesonerado

        ' All CME records are loaded once and searched in memory, so each item costs no extra
        ' database query.
        Dim listCme As Cme() = _contextoIoc.BuscarTodosRegistros(Of Cme).ToArray

        For Each notaItem As NotaCompraItens In itensNota
            ' Items with no matching CME code are skipped and add nothing to the total.
            Dim cme = listCme.FirstOrDefault(Function(x) x.CodigoCme = notaItem.CodigoCme)
            If cme Is Nothing Then Continue For
            ' For example, two items carrying 10 and 5 where only the first item's CME has
            ' IcmsDesonerado set give a total of 10.
            If cme.IcmsDesonerado Then valorIcmsDesonerado += notaItem?.ValorIcmsDesonerado
        Next

        Return valorIcmsDesonerado
    End Function

    Private Sub ImportarNFCeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarNFCeToolStripMenuItem.Click
        ' Localizar runs only after this call returns, so it acts on whatever state the import
        ' screen leaves behind.
        Procedures.Centra_Pesquisa(frm_Importar_NFCe, "", False, False)
        Localizar()
    End Sub

#End Region

End Class
