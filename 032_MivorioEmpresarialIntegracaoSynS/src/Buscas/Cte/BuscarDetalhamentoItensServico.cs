/*
 * Builds the single item line of a CT-e for the integration. Buscar joins the CT-e to its nature
 * and series and pairs it with the material whose code the caller gives as the service item. Criar
 * then fills one DetalhamentoProduto per row from the CT-e's totals and taxes and the item's unit,
 * price and ownership indicator.
 */
using System.Linq;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Cte;

public class BuscarDetalhamentoItensServico
{
    private readonly BancoContextoBase _contexto;

    public BuscarDetalhamentoItensServico(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }

    /// <summary>
    /// The line always has sequence 1 and quantity 1, and its total is the CT-e total rather than
    /// the item price. The CFOP is the CT-e's CFOP text with every non-digit removed, so "5.352"
    /// becomes 5352. The nature's tax situation is also used as the ISS situation, but only when
    /// the series species is CT or CTE in any letter case; otherwise the ISS situation is 0. The
    /// stock type is the ownership indicator plus one.
    /// </summary>
    private DetalhamentoProduto Criar(CTETransportesConhecimentoFrete cteLancamento, Material item, NaturezaMaterial natureza, SerieNota serie)
    {
        return new DetalhamentoProduto
        {
            Sequencia = 1, 
            CodigoCfop = int.Parse(new Regex("[^0-9]").Replace(cteLancamento.DescricaoCfop, "")),
            ReferenciaProduto = item.Codigo.ToString(),
            CodigoUnidadeMedida = item.CodigoUnidade.ToString(), 
            Quantidade = 1, 
            ValorUnitario = item.ValorVenda, 
            ValorTotal = cteLancamento.ValorTotal, 
            CodigoSituacaoTributaria = int.Parse(natureza.SituacaoTributaria),
            ValorBaseCalculoIcms = cteLancamento.ValorBaseIcms,
            AliquotaIcms = cteLancamento.AliquotaICMS,
            ValorIcms = cteLancamento.ValorIcms,
            ValorIsentasIcms = 0.00m,
            ValorOutrasIcms = 0.00m,
            ValorBaseCalculoIpi = 0.00m,
            AliquotaIpi = 0.00m, 
            ValorIpi = 0.00m, 
            CstIss = serie.Especie.ToUpper() == "CT" || serie.Especie.ToUpper() == "CTE"
                ? int.Parse(natureza.SituacaoTributaria)
                : 0,
            ValorBaseCalculoIss = 0.00m, 
            AliquotaIss =0.00m, 
            ValorIss = 0.00m, 
            ValorBaseCalculoIcmsSt = 0.00m, 
            AliquotaIcmsSt = 0.00m, 
            ValorIcmsSt =0.00m, 
            ValorDesconto = cteLancamento.ValorDesconto, 
            ValorDespesa = 0.00m, 
            TipoEstoque =  item.IndicadorPropriedade + 1, 
            ValorFrete = cteLancamento.ValorFrete, 
            ValorSeguro = cteLancamento.ValorSeguro,
            IndicadorNaturezaFrete = (IndicadorNaturezaFrete?)cteLancamento.CodigoFrete
        };
    }

    /// <summary>The item line of the CT-e: the transport service item with the CT-e's nature and series.</summary>
    public List<DetalhamentoProduto> Buscar(int codigo, int codigoServico)
    {
        // Nature and series are inner joins and the item must exist, so if any of them is missing
        // the result is an empty list. ToList loads the rows before Criar maps them in memory.
        return (from cte in _contexto.CTETransporteConhecimentoFrete
                join natureza in _contexto.NaturezasMateriais on cte.CodigoCme equals natureza.Codigo
                join serie in _contexto.Series on cte.CodigoSerieNF equals serie.Codigo
                from item in _contexto.Materiais.Where(x => x.Codigo == codigoServico)
                where cte.Codigo == codigo
                select new { cte, item, natureza, serie })
            .ToList()
            .Select(x => Criar(x.cte, x.item, x.natureza, x.serie))
            .ToList();
    }
}
