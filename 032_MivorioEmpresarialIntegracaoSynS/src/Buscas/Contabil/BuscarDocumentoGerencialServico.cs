/*
 * Turns the cost centre split rows (CustosDesdobrados) of one entry instalment into management
 * documents. Buscar maps the first origin in the list to a split origin code and adds two more
 * codes when any origin is a settlement. It then loads the matching rows and builds one
 * DocumentoGerencial per row, whose nature is "1" for a settlement and "-1" otherwise.
 */
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Contabil;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Contabil {
    public class BuscarDocumentoGerencialServico {
        private readonly BancoContextoBase _contexto;
        public BuscarDocumentoGerencialServico(BancoContextoBase contexto) {
            _contexto       = contexto;
        }
        private DocumentoGerencial Criar(CustosDesdobrados custos, List<OrigemContabilizacao> origem) {
            return new DocumentoGerencial {
                                              NaturezaLancamento      = ValidarOrigem(origem),
                                              CodigoCentroCusto       = custos.CodigoCentroCusto.ToString(),
                                              ValorLancamentoGerencial= custos.ValorCusto,
                                          };
        }
        /// <summary>
        /// Returns "1" when any origin in the list is BaixaAPagar, BaixaAReceber or
        /// BaixaAReceberCartao, and "-1" otherwise, including for an empty list; Buscar also uses
        /// this string as its settlement test.
        /// </summary>
        private string ValidarOrigem(List<OrigemContabilizacao> origem) {
            if (!origem.Any(x => x == OrigemContabilizacao.BaixaAPagar || x == OrigemContabilizacao.BaixaAReceber || x == OrigemContabilizacao.BaixaAReceberCartao))
                return "-1";
            else
                return "1";
        }
        /// <summary>
        /// Only the first origin decides the code, so the list must not be empty or First throws;
        /// origins without a case fall to 2, the same code as CompraEntradaMercadoria.
        /// </summary>
        private int ObterOrigemDesdobramento(List<OrigemContabilizacao> origem) {
            switch (origem.First()) {
                case OrigemContabilizacao.CompraEntradaMercadoria:
                    return 2;
                case OrigemContabilizacao.BaixaAPagar:
                    return 1;
                case OrigemContabilizacao.BaixaAReceber:
                case OrigemContabilizacao.ServicoContaReceber:
                    return 7;
                case OrigemContabilizacao.BaixaPagamentoEmitido:
                    return 4;
                case OrigemContabilizacao.AcrescimoReceber:
                case OrigemContabilizacao.DescontosReceber:
                    return 11;
                case OrigemContabilizacao.ManutencaoCheques:
                    return 3;
                case OrigemContabilizacao.DevolucaoCompra:
                    return 10;
                case OrigemContabilizacao.OutrosEntradaMercadoria:
                case OrigemContabilizacao.NotaServico:
                case OrigemContabilizacao.ConhecimentoTransporte:
                    return 5;
                case OrigemContabilizacao.ServicoContaPagar:
                    return 6;
                case OrigemContabilizacao.BaixaAReceberCartao:
                    return 16;
                case OrigemContabilizacao.TransferenciaContabilCentroCusto:
                    return 9;
                case OrigemContabilizacao.TransferenciaBancariaCentroCusto:
                    return 17;
                default:
                    return 2;
            }
        }
        /// <summary>
        /// Extra split origins added for settlements: {3,14} when the first origin is
        /// ManutencaoCheques, {4,15} for anything else.
        /// </summary>
        private List<int> ObterOrigemDesdobramentoAPagarAReceber(List<OrigemContabilizacao> origem) {
            return origem.First() == OrigemContabilizacao.ManutencaoCheques ? new List<int> {3,14} : new List<int> {4,15};
        }

        /// <summary>
        /// The cost centre split of the entry's instalment, for the origin of the entry (and, for a
        /// settlement, the origins of the settled bill).
        /// </summary>
        public List<DocumentoGerencial> Buscar(long codigoLancamento, int parcela, List<OrigemContabilizacao> origem) {
            // Example: origins [BaixaAPagar] give 1 here, and since that is a settlement, 4 and 15
            // are added, so rows with origin 1, 4 or 15 are read.
            var origens = new List<int> { ObterOrigemDesdobramento(origem) };
            if (ValidarOrigem(origem) == "1")
                origens.AddRange(ObterOrigemDesdobramentoAPagarAReceber(origem));

            // The rows are loaded with ToList before Criar runs, so the mapping happens in memory.
            return _contexto.ObterTabela<CustosDesdobrados>()
                            .Where(x => x.Codigo == codigoLancamento && x.NumeroParcela == parcela && origens.Contains(x.CodigoOrigem))
                            .ToList()
                            .Select(x => Criar(x, origem))
                            .ToList();
        }
}
}
