/*
 * Produces the payable bill of a purchase invoice, numbered by the invoice's document number, when
 * the invoice has an instalment numbered 1.
 */
using System.Linq;
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NotaEntrada
{
    public class BuscarDuplicataApagarServico
    {

        private readonly BancoContextoBase _contexto;

        public BuscarDuplicataApagarServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The bill of the invoice: one, by its number, when it has a first instalment.</summary>
        public List<DuplicataSegmento> Buscar(int codigo)
        {
            // Every joined row with instalment number 1 produces one entry. int.Parse on the
            // fetched document number throws when it is not numeric.
            return (from nota in _contexto.NotasCompras
                    join parcela in _contexto.ObterTabela<NotaCompraParcela>() on nota.Codigo equals parcela.CodigoEntrada
                    where nota.Codigo == codigo && parcela.NumeroParcela == 1
                    select nota.NumeroDocumento)
                .ToList()
                .Select(x => new DuplicataSegmento { Duplicata = int.Parse(x) })
                .ToList();
        }
}
}
