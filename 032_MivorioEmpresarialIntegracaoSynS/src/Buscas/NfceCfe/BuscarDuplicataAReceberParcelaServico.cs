/*
 * Lists the instalments of the receivable created by a point-of-sale sale. Buscar joins the sale
 * to the receivable bill that carries its code, and that bill to its instalments, ordered by
 * instalment number. Each instalment becomes a segment tagged with the sale's coupon number.
 */
using System.Linq;
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NfceCfe;

public class BuscarDuplicataAReceberParcelaServico
{
    private readonly BancoContextoBase _contexto;

    public BuscarDuplicataAReceberParcelaServico(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }
    /// <summary>
    /// The instalment number is padded to three digits, so 12 becomes "012".
    /// </summary>
    private DuplicataParcelaSegmento PopularDuplicatasParcelasAPagar(LancamentoPdv lancamentoPdv, TituloReceberParcela parcela)
    {
        return new DuplicataParcelaSegmento
        {
            DuplicatasPagar = lancamentoPdv.NumeroCupomFiscal,
            NumeroParcela = parcela.NumeroParcela.ToString().PadLeft(3, '0'),
            DataVencimento = parcela.DataVencimento,
            ValorParcela = parcela.Valor
        };
    }

    /// <summary>The instalments of the receivable the sale generated.</summary>
    public List<DuplicataParcelaSegmento> Buscar(int codigo)
    {
        // The sale code is cast to int? so it can be compared with the bill's nullable code; bills
        // without that code never join. A sale with no instalments yields an empty list.
        return (from lancamentoPdv in _contexto.LancamentoPdv
                join titulo in _contexto.ObterTabela<TituloReceber>() on (int?)lancamentoPdv.CodigoPdv equals titulo.CodigoPdv
                join parcela in _contexto.ObterTabela<TituloReceberParcela>() on titulo.Codigo equals parcela.CodigoTituloReceber
                where lancamentoPdv.CodigoPdv == codigo
                orderby parcela.NumeroParcela
                select new { lancamentoPdv, parcela })
            .ToList()
            .Select(x => PopularDuplicatasParcelasAPagar(x.lancamentoPdv, x.parcela))
            .ToList();
    }
}
