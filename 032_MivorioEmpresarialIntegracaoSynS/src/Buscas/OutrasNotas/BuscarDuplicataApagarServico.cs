/*
 * Produces one DuplicataSegmento per installment row stored under a code, and each segment carries
 * that code as its Duplicata number.
 */
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNotas
{
    public class BuscarDuplicataApagarServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarDuplicataApagarServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        private DuplicataSegmento CriarDuplicatasAPagar(int codigo)
        {
            var duplicataApagar = new DuplicataSegmento
            {
                Duplicata = codigo
            };
            return duplicataApagar;
        }

        public List<DuplicataSegmento> Buscar(int codigo)
        {
            // The filter fixes Codigo, so every segment holds the same value and the ordering has
            // no effect. The list length equals the number of installment rows, e.g. three rows
            // give three segments, each with Duplicata = codigo.
            return _contexto.PagamentoParcelaOutrasNotas.Where(duplicatas => duplicatas.Codigo == codigo)
                .OrderBy(duplicatas => duplicatas.Codigo)
                .Select(duplicatas => CriarDuplicatasAPagar(duplicatas.Codigo)).ToList();
        }
    }
}
