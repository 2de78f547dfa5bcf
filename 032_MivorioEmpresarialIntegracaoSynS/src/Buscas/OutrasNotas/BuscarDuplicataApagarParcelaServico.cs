/*
 * Reads the installment rows stored under one code and turns each into a DuplicataParcelaSegmento
 * with a zero-padded installment number and its due date.
 */
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.OutrasNotas
{
    public class BuscarDuplicataApagarParcelaServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarDuplicataApagarParcelaServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        private DuplicataParcelaSegmento CriarDuplicatasParcelasAPagar(PagamentoParcelaOutrasNotas parcela)
        {
            // Pads the installment number to three digits, e.g. 7 becomes "007"; a number with
            // more digits is left as it is.
            var duplicataApagarParcela = new DuplicataParcelaSegmento
            {
                NumeroParcela = parcela.NumeroParcela.ToString().PadLeft(3, '0'),
                DataVencimento = parcela.DataVencimento
            };
            return duplicataApagarParcela;
        }

        public List<DuplicataParcelaSegmento> Buscar(int codigo)
        {
            // Returns one segment per row whose Codigo equals the argument, with no ordering
            // applied.
            return _contexto.PagamentoParcelaOutrasNotas.Where(duplicata => duplicata.Codigo == codigo)
                .Select(duplicata => CriarDuplicatasParcelasAPagar(duplicata)).ToList();
        }
    }
}
