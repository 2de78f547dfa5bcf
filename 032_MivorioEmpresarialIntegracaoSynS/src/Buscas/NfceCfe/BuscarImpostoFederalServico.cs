/*
 * Builds the PIS/COFINS line of each item of a point-of-sale sale. Buscar joins the items to their
 * material and nature, orders them by item sequence, loads them and maps each row through Criar.
 */
using System.Linq;
using System.Collections.Generic;
using System;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NfceCfe;

public class BuscarImpostoFederalServico
{
    private readonly BancoContextoBase _contexto;

    public BuscarImpostoFederalServico(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }

    /// <summary>
    /// The PIS/COFINS base is the sum of the item's PIS and COFINS bases, so 100 and 100 give 200.
    /// An empty PIS situation on the nature gives null; otherwise it is converted to int. The
    /// COFINS situation is copied as it is. Both credit types use the material's code and fall back
    /// to the nature's code when the material has none. The CFOP keeps only its digits.
    /// </summary>
    public ImpostoFederal Criar(LancamentoPdvItens lancamento, Material material, NaturezaMaterial cme)
    {
        var imposto = new ImpostoFederal()
        {
            Identificador = "F",
            Sequencia = lancamento.SequenciaItem,
            CodigoProduto = lancamento.CodigoMaterial.ToString(),
            CodigoCfop = int.Parse(new Regex("[^0-9]").Replace(lancamento.DescricaoCfop, "")),
            ReceitaPisCofins = lancamento.ValorTotal,
            BaseCalculoPisCofins = lancamento.ValorBasePis + lancamento.ValorBaseCofins,
            CodigoSituacaoTributariaPis = cme.CodigoSituacaoTributariaPisSaida.Equals("") ? null : Convert.ToInt32(cme.CodigoSituacaoTributariaPisSaida),
            AliquotaPis = lancamento.AliquotaPis,
            ValorPis = lancamento.ValorPis,
            Quantidade = lancamento.NumeroQuantidade,
            TipoCreditoPis = material.CodigoTabelaSpedtipoCreditoPisCofins == null ? cme.CodigoTabelaSpedTipoCreditoPisCofins : material.CodigoTabelaSpedtipoCreditoPisCofins,
            CodigoSituacaoTributariaCofins = cme.CodigoSituacaoTributariaCofinsSaida,
            AliquotaCofins = lancamento.AliquotaCofins,
            ValorCofins = lancamento.ValorCofins,
            TipoCreditoCofins = material.CodigoTabelaSpedtipoCreditoPisCofins == null ? cme.CodigoTabelaSpedTipoCreditoPisCofins : material.CodigoTabelaSpedtipoCreditoPisCofins
        };

        return imposto;
    }

    /// <summary>The PIS/COFINS line of each item of the sale, with its item and nature.</summary>
    public List<ImpostoFederal> Buscar(int codigo)
    {
        // Items without a material or a nature are dropped by the inner joins.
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
