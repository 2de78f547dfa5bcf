/*
 * Produces one ICMS line per item of a PDV sale, copying the item's ICMS rate, base and value as
 * stored.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Pdv
{
    public class BuscarTotalizadoresServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarTotalizadoresServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        public List<ImpostoIcms> Buscar(int codigo)
        {
            // Items are neither grouped by rate nor summed, so a sale with three items yields
            // three lines even when they share a rate. An unknown sale code gives an empty list.
            return _contexto.LancamentoPdvItens
                .Where(reducao => reducao.CodigoPdv == codigo)
                .Select(reducao => Criar(reducao)).ToList();
        }

        private ImpostoIcms Criar(LancamentoPdvItens lancamento)
        {
            var impostoIcms = new ImpostoIcms
            {
                AliquotaIcms = lancamento.AliquotaIcms,
                BaseCalculoIcms = lancamento.ValorBaseIcms,
                ValorIcms = lancamento.ValorIcms
            };

            return impostoIcms;
        }
    }
}
