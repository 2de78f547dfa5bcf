/*
 * Returns the duplicate number of one output invoice, taken from its NumeroDocumento, as
 * DuplicataSegmento entries.
 */
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.IntegradoraSyn;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Validacoes;
using Mivorio.Empresarial.IntegracaoSyn.Validacoes;
using Mivorio.IntegracaoSyn;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaSaida
{
    public class BuscarDuplicataAReceberServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarDuplicataAReceberServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// The null check narrows the DefaultIfEmpty left join to invoices that have instalments,
        /// and only instalments numbered 1 pass. So an invoice without instalments gives an empty
        /// list, and each instalment numbered 1 gives one entry.
        /// </summary>
        public List<DuplicataSegmento> Buscar(int codigo) =>
            _contexto.NotasSaida.SelectMany(nota => _contexto.NotaSaidaParcela.Where(x => x.CodigoLancamento == nota.Codigo).DefaultIfEmpty(),
                    (nota, duplicata) => new { nota, duplicata })
                .Where(y => y.nota.Codigo == codigo && y.duplicata != null && y.duplicata.NumeroParcela == 1)
                .Select(x => new DuplicataSegmento { Duplicata = int.Parse(x.nota.NumeroDocumento) }).ToList();
    }
}
