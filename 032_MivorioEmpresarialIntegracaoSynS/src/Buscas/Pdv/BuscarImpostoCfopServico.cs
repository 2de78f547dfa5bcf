/*
 * Turns every item of one PDV sale into an ImpostoCfop tax line, using ISS figures for service
 * items and ICMS figures for the rest.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Pdv
{
    public class BuscarImpostoCfopServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarImpostoCfopServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        public List<ImpostoCfop> Buscar(int codigo)
        {
            // No ordering is applied, so lines come in whatever order the database returns the
            // items; an unknown sale code gives an empty list.
            return _contexto.LancamentoPdvItens
            .Where(itens => itens.CodigoPdv == codigo)
            .Select(itens => Criar(itens)).ToList();
        }

        /// <summary>
        /// A service item gets tax type 2 with its ISS base, rate and value; any other item gets
        /// type 1 with the ICMS ones. Exempt and other amounts are always zero.
        /// </summary>
        private ImpostoCfop Criar(LancamentoPdvItens lancamento)
        {
            var impostoCfop = new ImpostoCfop
            {
                CodigoNatureza = lancamento.CodigoCme,
                TipoImposto = lancamento.Servico ? 2 : 1,
                ValorContabilImposto = lancamento.ValorTotal,
                BaseCalculoImposto = lancamento.Servico ? lancamento.ValorBaseIss : lancamento.ValorBaseIcms,
                AliquotaImposto = lancamento.Servico ? lancamento.AliquotaIss : lancamento.AliquotaIcms,
                ValorImposto = lancamento.Servico ? lancamento.ValorIss : lancamento.ValorIcms,
                IsentasImposto = 0.00M,
                OutrosImposto = 0.00M
            };

            return impostoCfop;
        }
    }
}
