/*
 * Reads the Z-reduction records with a given code and maps each into a ReducaoZ for the export,
 * tagged with the branch's formatted CPF/CNPJ.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Pdv
{
    public class BuscarReducaoZServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarReducaoZServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// The filter is on the reduction's own code, not on a sale's; an unknown code gives an
        /// empty list.
        /// </summary>
        public List<ReducaoZ> Buscar(int codigo, Entidade entidadeFilial)
        {
            return _contexto.LancamentoReducaoZ
                .Where(reducao => reducao.Codigo == codigo)
                .Select(reducao => Criar(reducao, entidadeFilial)).ToList();
        }

        /// <summary>
        /// Copies the record field by field and computes no value. It takes the printer code, the
        /// date, the first and last coupon numbers, the reduction and restart counters, the gross
        /// and grand totals and net sales. It also takes the ICMS amounts for substitution, exempt,
        /// non-incidence, cancelled, discount and surcharge, plus the notes.
        /// </summary>
        private ReducaoZ Criar(PdvReducaoZ lancamento, Entidade entidadeFilial)
        {
            var reducaoZ = new ReducaoZ
            {
                CodigoEmpresa = entidadeFilial.NumeroCPFCNPJ,
                CodigoReducaoZ = lancamento.Codigo,
                CodigoImpressoraFiscal = lancamento.CodigoImpressora,
                DataLancamentoFiscal = lancamento.DataReducaoZ,
                CupomInicial = lancamento.NumeroDocumentoInicial,
                CupomFinal = lancamento.NumeroDocumentoFinal,
                ContadorReducaoZ = lancamento.NumeroContadorReducaoZ,
                ContadorReinicioOperacao = lancamento.NumeroContadorReinicio,
                TotalBruto = lancamento.ValorTotalBruto,
                TotalGeral = lancamento.ValorTotalGeral,
                VendaLiquida = lancamento.ValorVendaLiquida,
                ValorSubstituicaoTributariaICms = lancamento.ValorIcmsSubstituicaoTributaria,
                ValorIsentoIcms = lancamento.ValorIcmsIsento,
                ValorNaoIncienciaICms = lancamento.ValorIcmsNaoIncidencia,
                ValorCanceladoIcms = lancamento.ValorIcmsCancelado,
                ValorDescontoIcms = lancamento.ValorIcmsDesconto,
                ValorAcrescimoIcms = lancamento.ValorIcmsAcrescimo,
                ObservacaoReducaoZ = lancamento.Observacoes
        };

            return reducaoZ;
        }
    }
}
