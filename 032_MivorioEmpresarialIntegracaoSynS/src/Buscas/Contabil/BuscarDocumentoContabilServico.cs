/*
 * Builds accounting documents for one entry code. The constructor resolves the credit and debit
 * accounts once from PlanoContas, optionally limited to one company. Buscar joins the entry's rows
 * with their histories and turns each pair into a DocumentoContabil. Each account is exported as a
 * code built from its Atributo and CPF/CNPJ, or from its linked or own account code, and a linked
 * history code is exported with a "Q" prefix. The complement text is assembled once per call from
 * the history's flags and the entry's texts, and every document returned shares it.
 */
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Base;
using Mivorio.Empresarial.BD.Tabelas.Contabilidade;
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Contabil;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Contabil {
    using PlanoConta = Mivorio.Empresarial.BD.Tabelas.PlanoConta;
    public partial class BuscarDocumentoContabilServico {
        private readonly BancoContextoBase _contexto;
        /// <summary>
        /// Credit account resolved once in the constructor and reused for every document this
        /// instance builds; it is null when a code was given but no account matched it.
        /// </summary>
        private PlanoConta                 _contaCredito;
        private PlanoConta                 _contaDebito;
        /// <summary>
        /// Optional company filter; when set, the account lookups keep only an account of this
        /// company.
        /// </summary>
        private int?                       _codigoEmpresa;

        public BuscarDocumentoContabilServico(BancoContextoBase contexto, int? codigoContaCredito, int? codigoContaDebito, int? codigoEmpresa = null) {
            _contexto      = contexto;
            // This must be assigned before the account lookups below, because
            // ObterContaCreditoEDebito reads it; moving it after them would drop the company
            // filter.
            _codigoEmpresa = codigoEmpresa;
            // A null code gives an empty PlanoConta without any query. Passing null for the other
            // side steers ObterContaCreditoEDebito to the credit branch here and to the debit
            // branch on the next line.
            _contaCredito  = codigoContaCredito == null ? new PlanoConta() : ObterContaCreditoEDebito(codigoContaCredito, null);
            _contaDebito   = codigoContaDebito  == null ? new PlanoConta() : ObterContaCreditoEDebito(null,              codigoContaDebito);
        }

        /// <summary>
        /// Combines one entry and its history with the accounts resolved in the constructor. The
        /// filial supplies the CPF/CNPJ, and descricao is the complement text built once by Buscar,
        /// so every document of the same entry gets the same Complemento.
        /// </summary>
        private DocumentoContabil Criar(LancamentoContabil lancamentoContabil, HistoricoContabil historicoContabil, Entidade filial, string descricao, OrigemContabilizacao origemContabilizacao) {
            return new DocumentoContabil {
                                             Filial               = filial.NumeroCPFCNPJ,
                                             Data                 = lancamentoContabil.DataLancamento,
                                             NumeroDocumento      = lancamentoContabil.NumeroDocumento,
                                             ContaDebito          = MontarRetornoContaDebito(),
                                             DescricaoContaDebito = _contaDebito?.DescricaoConta ?? "",
                                             ContaCredito         = MontarRetornoContaCredito(),
                                             DescricaoContaCredito= _contaCredito?.DescricaoConta ?? "",
                                             Valor                = lancamentoContabil.Valor,
                                             CodigoHistorico      = ValidarCodigoHistorico(historicoContabil),
                                             Complemento          = descricao,
                                             CodigoOrigem         = origemContabilizacao,
                                             CodigoLancamento     = lancamentoContabil.CodigoLancamento
                                         };
        }

        /// <summary>
        /// Returns null when there is no history. Interpolating a null CodigoHistoricoVinculado
        /// gives an empty string, so the whitespace test is how a missing link is detected: a
        /// linked code 12 gives "Q12", otherwise a Codigo of 305 gives "305".
        /// </summary>
        private string ValidarCodigoHistorico(HistoricoContabil historicoContabil) {
            // A princípio o cliente tinha codigos de históricos contábeis abaixo de 301, não definiu o ponto inicial de histórios do Sistema.
            // Para resolver este problema, foi criado o campo de CodigoHistoricoVinculado para definir se o histórico é do cliente, então é mantido o codigo, ou se é do Sistema, então é cocatenado um Q antes do Codigo.
            if (historicoContabil == null)
                return null;
            else if (!string.IsNullOrWhiteSpace($"{historicoContabil.CodigoHistoricoVinculado}"))
                return $"Q{historicoContabil.CodigoHistoricoVinculado}";
            else
                return $"{historicoContabil.Codigo}"; 
        }

        /// <summary>
        /// A nonzero Atributo wins: 1 gives "C" plus the account's CpfCnpj, and any other value
        /// gives "F" plus it. Otherwise the linked account code is preferred over CodigoConta, and
        /// a missing account, a null code or a code of 0 gives "". Example: no Atributo,
        /// CodigoContaVinculada null and CodigoConta 1234 give "Q1234".
        /// </summary>
        private string MontarRetornoContaCredito() {
            if (_contaCredito?.Atributo != null && _contaCredito?.Atributo != 0)
                return _contaCredito?.Atributo == 1? $"C{_contaCredito?.CpfCnpj}": $"F{_contaCredito?.CpfCnpj}";

            string retornoCodigo = _contaCredito?.CodigoContaVinculada?.ToString() ?? _contaCredito?.CodigoConta.ToString();
            if (retornoCodigo == "0" || string.IsNullOrWhiteSpace(retornoCodigo))
                retornoCodigo = string.Empty;

            return !string.IsNullOrWhiteSpace(retornoCodigo) ? $"Q{retornoCodigo}" : "";
        }

        /// <summary>
        /// Same rules as MontarRetornoContaCredito, applied to the debit account; the two must be
        /// changed together.
        /// </summary>
        private string MontarRetornoContaDebito() {
            if (_contaDebito?.Atributo != null && _contaDebito?.Atributo != 0)
                return _contaDebito?.Atributo == 1? $"C{_contaDebito?.CpfCnpj}": $"F{_contaDebito?.CpfCnpj}";
                
            string retornoCodigo = _contaDebito?.CodigoContaVinculada?.ToString() ?? _contaDebito?.CodigoConta.ToString();
            if (retornoCodigo == "0" || string.IsNullOrWhiteSpace(retornoCodigo))
                retornoCodigo = string.Empty;
            
            return !string.IsNullOrWhiteSpace(retornoCodigo) ? $"Q{retornoCodigo}" : "";
        }

        /// <summary>
        /// Exactly one argument is expected to hold a value. A credit code takes precedence;
        /// otherwise the debit code's Value is read, so two nulls throw InvalidOperationException.
        /// With a company set, the first account of that company is returned, else the first
        /// account with the code, and null when none matches.
        /// </summary>
        private PlanoConta ObterContaCreditoEDebito(int? codigoContaCredito, int? codigoContaDebito) {
            if (codigoContaCredito.HasValue) {
                if(_codigoEmpresa != null)
                    return BuscarContaCredito(codigoContaCredito.Value).FirstOrDefault(x => x.CodigoEmpresa == _codigoEmpresa);
                return BuscarContaCredito(codigoContaCredito.Value).FirstOrDefault();
            }


            if(_codigoEmpresa != null)
                return BuscarContaDebito(codigoContaDebito.Value).FirstOrDefault(x => x.CodigoEmpresa == _codigoEmpresa);
            return BuscarContaDebito(codigoContaDebito.Value).FirstOrDefault();
        }

        /// <summary>
        /// Both lookups run the same query on PlanoContas by CodigoConta; the caller filters the
        /// returned IQueryable further and runs it with FirstOrDefault.
        /// </summary>
        private IQueryable<PlanoConta> BuscarContaDebito(int codigoContaDebito) {
            return from contaCredito in _contexto.PlanoContas
                   where contaCredito.CodigoConta == codigoContaDebito
                   select contaCredito;
        }
        private IQueryable<PlanoConta> BuscarContaCredito(int codigoContaCredito) {
            return from contaCredito in _contexto.PlanoContas
                   where contaCredito.CodigoConta == codigoContaCredito
                   select contaCredito;
        }

        /// <summary>
        /// Pairs each flag of the history with the entry's matching text. The entity name comes
        /// from cliente, which BuscarHistoricoComplemento replaces with an empty Entidade when the
        /// entry has none, and the parcel number is turned into text.
        /// </summary>
        private HistoricoComplementoDados PopularHistorico(LancamentoContabil lancamento, HistoricoContabil historico, Entidade cliente) {
            return new HistoricoComplementoDados {
                                                     DescricaoHistorico    = historico.Descricao,
                                                     UtilizaComplemento    = historico.Complemento,
                                                     DescricaoComplemento  = lancamento.Complemento,
                                                     UtilizaDocumento      = historico.Documento,
                                                     DescricaoDocumento    = lancamento.NumeroDocumento,
                                                     UtilizaEntidade       = historico.Entidade,
                                                     DescricaoEntidade     = cliente.Nome,
                                                     UtilizaParcela        = historico.Parcela,
                                                     DescricaoParcela      = lancamento.NumeroParcela.ToString(),
                                                     UtilizaReferente      = historico.Referente,
                                                     DescricaoReferente    = lancamento.Referente,
                                                     UtilizaSeparador      = historico.SeparadorDados
                                                 };
        }
        /// <summary>
        /// Appends, in the fixed order complement, document, entity, parcel, referente, each part
        /// whose flag is on and whose text is not null. When UtilizaSeparador is set, each part is
        /// followed by DescricaoSeparador, so the last part also carries a separator: complement
        /// "NF" and document "123" with separator "-" give "NF-123-". An entry without a history
        /// gives "".
        /// </summary>
        private string GerarHistoricoComplemento(int codigo) {
            var retorno =  new System.Text.StringBuilder();
            var dadosHistoricoComplemento = BuscarHistoricoComplemento(codigo);

            if (dadosHistoricoComplemento != null) {
                if (dadosHistoricoComplemento.UtilizaComplemento && dadosHistoricoComplemento.DescricaoComplemento != null) {
                    retorno.Append(dadosHistoricoComplemento.DescricaoComplemento + (dadosHistoricoComplemento.UtilizaSeparador ? dadosHistoricoComplemento.DescricaoSeparador : ""));
                }
                if (dadosHistoricoComplemento.UtilizaDocumento && dadosHistoricoComplemento.DescricaoDocumento != null) {
                    retorno.Append(dadosHistoricoComplemento.DescricaoDocumento + (dadosHistoricoComplemento.UtilizaSeparador ? dadosHistoricoComplemento.DescricaoSeparador : ""));
                }
                if (dadosHistoricoComplemento.UtilizaEntidade && dadosHistoricoComplemento.DescricaoEntidade != null) {
                    retorno.Append(dadosHistoricoComplemento.DescricaoEntidade + (dadosHistoricoComplemento.UtilizaSeparador ? dadosHistoricoComplemento.DescricaoSeparador : ""));
                }
                if (dadosHistoricoComplemento.UtilizaParcela && dadosHistoricoComplemento.DescricaoParcela != null) {
                    retorno.Append(dadosHistoricoComplemento.DescricaoParcela + (dadosHistoricoComplemento.UtilizaSeparador ? dadosHistoricoComplemento.DescricaoSeparador : ""));
                }
                if (dadosHistoricoComplemento.UtilizaReferente && dadosHistoricoComplemento.DescricaoReferente != null) {
                    retorno.Append(dadosHistoricoComplemento.DescricaoReferente + (dadosHistoricoComplemento.UtilizaSeparador ? dadosHistoricoComplemento.DescricaoSeparador : ""));
                }
            }

            return retorno.ToString();
        }

        /// <summary>
        /// The complement is built once up front and passed to every document. The SelectMany is an
        /// inner join of entries with histories on CodigoHistorico: an entry whose history code
        /// matches no row yields no document, and several matching histories yield one document
        /// each.
        /// </summary>
        public List<DocumentoContabil> Buscar(int codigo, Entidade filial, OrigemContabilizacao origemLancamento) {
            var historicoComplemento = GerarHistoricoComplemento(codigo);
            return _contexto.LancamentoContabil.SelectMany(lancamento => _contexto.HistoricoContabil.Where(x => x.Codigo == lancamento.CodigoHistorico), (lancamento, historicoContabil) => new { lancamento, historicoContabil })
                            .Where(h => h.lancamento.Codigo == codigo)
                            .Select(h => Criar(h.lancamento, h.historicoContabil, filial, historicoComplemento, origemLancamento))
                            .ToList();
        }

        /// <summary>
        /// The history data of the entry: its history's settings with the entry's texts and the name
        /// of its entity; null when the entry or its history does not exist.
        /// </summary>
        private HistoricoComplementoDados BuscarHistoricoComplemento(int codigo) {
            // The left join on Entidades keeps entries without an entity; only the first matching
            // row is used.
            var dados = (from lancamento in _contexto.LancamentoContabil
                         join historico in _contexto.HistoricoContabil on lancamento.CodigoHistorico equals historico.Codigo
                         from cliente in _contexto.Entidades.Where(x => x.Codigo == lancamento.CodigoEntidade).DefaultIfEmpty()
                         where lancamento.Codigo == codigo
                         select new { lancamento, historico, cliente }).FirstOrDefault();

            return dados == null ? null : PopularHistorico(dados.lancamento, dados.historico, dados.cliente ?? new Entidade());
        }
}
}
