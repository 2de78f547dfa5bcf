/*
 * Builds the fiscal-document header of a purchase note. Buscar loads the note's withheld rows and
 * queries the note with its supplier, using left joins for the classification, payment form and
 * both cities. It passes each row to CriarDocumentoFiscal, which sums item values and computes the
 * header's accounting value and discount. The accounting-value step writes each item's shares of
 * the note's charges onto the caller's items.
 */
using System;
using Mivorio.Empresarial.BD;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Repositorio;
using Mivorio.Empresarial.Repositorio.Fiscal;
using Mivorio.Empresarial.Repositorio.Repositorios.BandeiraPos;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Entrada;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.DadosComplementares.Impostos;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaEntrada
{
    public class BuscarNotasEntradaServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarNotasEntradaServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        ///     Converte um NotaCompra em um DocumentoFiscal
        /// </summary>
        private DocumentoFiscal CriarDocumentoFiscal(NotaCompra nota, List<NotaCompraItensRetido> valoresRetidos, Entidade entidadeDocumento, FormaPagamento formaPagamento, 
          Cidade cidadeOrigem, Cidade cidadeDestino, Entidade filial, EntidadeClassificacao entidadeClassificacao, List<NotaCompraItens> itens)
        {
            // int.Parse throws on a non-numeric document number, and DataEmissao.Value throws when
            // the emission date is null. An empty key becomes "0", while a null key stays null.
            // The purpose is 0 without a classification or with a code of 0 or less.
            return new DocumentoFiscal
            {
                CodigoEstabelecimento = filial.NumeroCPFCNPJ,
                CodigoFornecedor = entidadeDocumento.NumeroCPFCNPJ,
                NumeroDocumento = int.Parse(nota.NumeroDocumento),
                Especie = nota.Especie,
                Serie = nota.Serie,
                Subserie = nota.SubSerie,
                DataEscrituracao = nota.DataEmissao,
                DataEntrada = nota.DataEmissao,
                DataEmissao = nota.DataEmissao.Value,
                ValorContabil = CalcularValorContabilCabecalhoNotaCompra(nota, itens, entidadeDocumento, valoresRetidos),
                BaseCalculoIpi = itens.Sum(x => x.ValorBaseIpi),
                ValorIpi = itens.Sum(x => x.ValorIpi),
                ValorAbatimentoNaoTributado = 0.00m,
                ValorPedagio = 0.00m, // NÃO DEFINIDO NO CALCULO 
                BaseCalculoFunrural = itens.Sum(x => x.ValorBaseFunrural),
                ValorFunrural = itens.Sum(x => x.ValorFunrural),
                AliquotaFunrural = filial.AliquotaFunrural,
                CodigoModeloDocumentoFiscal = nota.CodigoSintegra,
                ChaveEletronica = nota.ChaveEletronica != "" ? nota.ChaveEletronica : "0",
                Complemento = nota.Observacao,
                ValorDesconto = CalcularValorDescontoCabecalhoNotaCompra(nota, itens),
                ValorFrete = nota.ValorFrete,
                ModalidadeFrete = nota.CodigoFrete,
                ValorSeguro = nota.ValorSeguro,
                ValorOutrasDespesas = nota.ValorOutras,
                EminenteDocumentoFiscal = "T",
                FinalidadeOperacao = entidadeClassificacao != null && entidadeClassificacao.Codigo > 0 ? entidadeClassificacao.NumeroClassificacao : 0,
                MeioPagamento = formaPagamento.NumeroFormaPagamentoNfe, //INTEGRADO COM A TABELA FORMAAPGAMENTO
                CodigoSituacaoDocumentoFiscal = nota.Status == EStatusLancamento.Cancelado ? TipoSituacaoDocumentoFiscal.DocumentoCancelado : TipoSituacaoDocumentoFiscal.DocumentoRegular,
                Cancelado = nota.Status == EStatusLancamento.Cancelado,
                CodigoRaisOrigem = cidadeOrigem.CodigoRais,
                CodigoRaisDestino = cidadeDestino.CodigoRais,
                CodigoEntrada = nota.Codigo
                
            };
        }

        /// <summary>
        /// Sums the accounting value over all items, with the same terms as the per-item value. It
        /// subtracts every withheld row of the note when the supplier deducts withholding, then
        /// rounds to 2 places.
        /// </summary>
        private decimal CalcularValorContabilCabecalhoNotaCompra(NotaCompra notaCompra, List<NotaCompraItens> itens, Entidade entidade, List<NotaCompraItensRetido> valoresRetidos)
        {
            decimal valorIcmsStNota = itens.Where(x => x.NaturezaMaterial.CreditaIcmsSt).Sum(x => x.ValorIcmsSt);
            decimal descontarRetido = entidade.DescontarRetencaoTotalNota ? valoresRetidos.Sum(x => x.ValorInss + x.ValorIssQn + x.ValorIrrf + x.ValorPis + x.ValorCofins + x.ValorCsll) : 0.00m;

            var itemValorTotal = itens.Select(x => x.ValorTotal);
            // Each note amount is split over the items, weighted by ValorTotal, as one value per
            // item in list order.
            List<decimal> distribuirProporcionalmenteOutras = UtilitarioTexto.DistribuirProporcionalmente(notaCompra.ValorOutras, itemValorTotal, true, 2, false);
            List<decimal> distribuirProporcionalmenteFrete = UtilitarioTexto.DistribuirProporcionalmente(notaCompra.ValorFrete, itemValorTotal, true, 2, false);
            List<decimal> distribuirProporcionalmenteDesconto = UtilitarioTexto.DistribuirProporcionalmente(notaCompra.ValorDesconto, itemValorTotal, true, 2, false);
            List<decimal> distribuirProporcionalmenteSeguro = UtilitarioTexto.DistribuirProporcionalmente(notaCompra.ValorSeguro, itemValorTotal, true, 2, false);

            // The loop stores each share on the item at the same index, and the sum below reads
            // these shares back.
            for (int i = 0; i < itens.Count(); i++)
            {
                itens[i].ValorOutras = distribuirProporcionalmenteOutras[i];
                itens[i].ValorFreteNf = distribuirProporcionalmenteFrete[i];
                itens[i].ValorDesconto = distribuirProporcionalmenteDesconto[i];
                itens[i].ValorSeguro = distribuirProporcionalmenteSeguro[i];
            }

            return Math.Round(itens.Sum(x => x.ValorTotal + x.ValorFreteNf + x.ValorIpi + x.ValorAjusteIpi + x.ValorOutras + x.ValorSeguro + x.ValorIcmsMonofasico + x.ValorIcmsSt + x.ValorFcpSt - (x.ValorDescontoItem + x.ValorDesconto)) - descontarRetido, 2);
        }

        private decimal CalcularValorDescontoCabecalhoNotaCompra(NotaCompra notaCompra, List<NotaCompraItens> itens)
        {
            // The note discount plus every item discount, rounded to 7 places. For example, 10.00
            // plus items of 1.50 and 0.25 gives 11.75.
            return Math.Round((notaCompra.ValorDesconto + itens.Sum(x => x.ValorDescontoItem)), 7);
        }

        /// <summary>
        /// The fiscal document of the purchase invoice: with its supplier and the supplier's
        /// classification, its payment form, the supplier's and the branch's cities and the taxes
        /// withheld on its items.
        /// </summary>
        public List<DocumentoFiscal> Buscar(int codigo, Entidade filial, List<NotaCompraItens> itensValidos)
        {
            var retidos = _contexto.ObterTabela<NotaCompraItensRetido>().Where(x => x.CodigoEntrada == codigo).ToList();

            // The supplier is an inner join, so a note without a supplier row yields no document.
            // Missing payment forms and cities are replaced by blank objects, and a missing
            // classification stays null.
            return (from nota in _contexto.NotasCompras
                    join entidade in _contexto.Entidades on nota.CodigoEntidade equals entidade.Codigo
                    from classificacao in _contexto.ObterTabela<EntidadeClassificacao>().Where(x => x.Codigo == entidade.CodigoClassificacao).DefaultIfEmpty()
                    from formaPagamento in _contexto.ObterTabela<FormaPagamento>().Where(x => x.Codigo == nota.CodigoFormaPagamento).DefaultIfEmpty()
                    from cidadeOrigem in _contexto.ObterTabela<Cidade>().Where(x => x.Codigo == entidade.CodigoCidade).DefaultIfEmpty()
                    from cidadeDestino in _contexto.ObterTabela<Cidade>().Where(x => x.Codigo == filial.CodigoCidade).DefaultIfEmpty()
                    where nota.Codigo == codigo
                    select new { nota, entidade, classificacao, formaPagamento, cidadeOrigem, cidadeDestino })
                .ToList()
                .Select(x => CriarDocumentoFiscal(x.nota, retidos, x.entidade, x.formaPagamento ?? new FormaPagamento(), x.cidadeOrigem ?? new Cidade(), x.cidadeDestino ?? new Cidade(), filial, x.classificacao, itensValidos))
                .ToList();
        }
}
}
