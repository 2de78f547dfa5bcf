/*
 * Lists the cost centres of an other note for export. Each item whose nature is integrated into
 * accounting is joined with its nature and with the note's cost centre splits. Each item and split
 * pair becomes a CentroCusto whose CFOP is taken from the nature.
 */
using System.Linq;
using System.Collections.Generic;
using System;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.HQLs;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using Mivorio.IntegracaoSyn.Entidades.Relatorios.Fiscal;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNotas {
    public class BuscarCentroCustoServico {
        private readonly BancoContextoBase _contexto;

        public BuscarCentroCustoServico(BancoContextoBase contexto) {
            _contexto = contexto;
        }

        /// <summary>
        /// With CodigoFormaPagamento 0 the cash extension is used, otherwise the term one. The
        /// Int32 round trip drops leading zeros ("05" becomes "5") and throws on non-numeric text.
        /// custosDesdobrados is null when the note has no split, giving a null code and percentage.
        /// </summary>
        private CentroCusto Criar(OutrasNotasEmitidas notas, CustosDesdobrados custosDesdobrados, NaturezaMaterial natureza) {
            return new CentroCusto {
                                       CodigoCFOP = (notas.CodigoFormaPagamento == 0? Convert.ToInt32(natureza.DescricaoExtensaoContabilVista) : Convert.ToInt32(natureza.DescricaoExtensaoContabil)).ToString(),
                                       CodigoCentroCusto = custosDesdobrados?.CodigoCentroCusto,
                                       Percentual = custosDesdobrados?.NumeroPercentual
                                   };
        }

        /// <summary>
        /// The cost centres of the note: one per nature of its items integrated into accounting and
        /// per cost centre split of the note (left out when the note has no split).
        /// </summary>
        public List<CentroCusto> Buscar(int codigo) {
            // Through DefaultIfEmpty, a note with no split still yields one row per qualifying
            // item. ToList runs before Criar, so the conversions happen in memory.
            return (from nota in _contexto.OutrasNotas
                    join item in _contexto.OutrasNotasItens on nota.Codigo equals item.CodigoNota
                    join natureza in _contexto.NaturezasMateriais on item.CodigoCme equals natureza.Codigo
                    from custos in _contexto.ObterTabela<CustosDesdobrados>().Where(x => x.Codigo == nota.Codigo).DefaultIfEmpty()
                    where nota.Codigo == codigo && natureza.IntegrarContabilidade
                    select new { nota, custos, natureza })
                .ToList()
                .Select(x => Criar(x.nota, x.custos, x.natureza))
                .ToList();
        }
}
}
