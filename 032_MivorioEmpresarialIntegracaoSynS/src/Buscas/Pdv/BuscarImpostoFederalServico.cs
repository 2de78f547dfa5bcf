/*
 * Builds the PIS/COFINS lines of a PDV sale. Buscar joins each item to its material and its nature
 * (the CME record) and hands each trio to Criar. Criar mixes the item's values with codes taken
 * from the nature and the material.
 */
using System.Linq;
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using System;
using System.Text.RegularExpressions;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Pdv
{
    public class BuscarImpostoFederalServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarImpostoFederalServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// The CFOP code keeps only the digits of DescricaoCfop, so "5.102" becomes 5102; a
        /// description with no digits makes int.Parse throw. The credit type comes from the
        /// material, falling back to the nature's when the material's is null.
        /// </summary>
        public ImpostoFederal Criar(LancamentoPdvItens lancamento, Material material, NaturezaMaterial cme)
        {
            // An empty PIS situation code becomes null and any other is parsed as an integer,
            // while the COFINS code is copied as stored. The calculation base sums the PIS and
            // COFINS bases.
            var impostoFederal = new ImpostoFederal
            {
                Identificador = "I",
                Sequencia = lancamento.Codigo,
                CodigoProduto = lancamento.CodigoMaterial.ToString(),
                CodigoCfop = int.Parse(new Regex("[^0-9]").Replace(lancamento.DescricaoCfop, "")),
                ReceitaPisCofins = lancamento.ValorTotal,
                BaseCalculoPisCofins = lancamento.ValorBasePis + lancamento.ValorBaseCofins,
                Quantidade = lancamento.NumeroQuantidade,
                CodigoSituacaoTributariaPis = !cme.CodigoSituacaoTributariaPisSaida.Equals("") ? Convert.ToInt32(cme.CodigoSituacaoTributariaPisSaida) : (int?) null,
                AliquotaPis = lancamento.AliquotaPis,
                ValorPis = lancamento.ValorPis,
                TipoCreditoPis = material.CodigoTabelaSpedtipoCreditoPisCofins ?? cme.CodigoTabelaSpedTipoCreditoPisCofins,
                CodigoSituacaoTributariaCofins = cme.CodigoSituacaoTributariaCofinsSaida,
                AliquotaCofins = lancamento.AliquotaCofins,
                ValorCofins = lancamento.ValorCofins,
                TipoCreditoCofins = material.CodigoTabelaSpedtipoCreditoPisCofins ?? cme.CodigoTabelaSpedTipoCreditoPisCofins
            };

            return impostoFederal;
        }

        /// <summary>The PIS/COFINS line of each item of the sale, with its item and nature.</summary>
        public List<ImpostoFederal> Buscar(int codigo)
        {
            // Inner joins drop items that lack a material or a nature. Rows are materialized in
            // item sequence, so Criar and its regex run in memory.
            return (from lancamento in _contexto.LancamentoPdvItens
                    join material in _contexto.Materiais on lancamento.CodigoMaterial equals material.Codigo
                    join cme in _contexto.NaturezasMateriais on lancamento.CodigoCme equals cme.Codigo
                    where lancamento.CodigoPdv == codigo
                    orderby lancamento.SequenciaItem
                    select new { lancamento, material, cme })
                .ToList()
                .Select(x => Criar(x.lancamento, x.material, x.cme))
                .ToList();
        }
}
}
