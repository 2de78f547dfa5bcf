/*
 * Builds one tax-by-CFOP line for each item of a point-of-sale sale, in no set order, using ISS
 * figures for service items and ICMS figures for the rest.
 */
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NfceCfe;

public class BuscarImpostoCfopServico
{
    private readonly BancoContextoBase _contexto;

    public BuscarImpostoCfopServico(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }

    public List<ImpostoCfop> Buscar(int codigo)
    {
        return (from itens in _contexto.LancamentoPdvItens
            where itens.CodigoPdv == codigo
            select Criar(itens)).ToList();
    }

    /// <summary>
    /// Service items get tax type 2 with the ISS base, rate and value; all other items get type 1
    /// with the ICMS ones. The CFOP loses its dots before parsing, so "5.405" becomes 5405.
    /// </summary>
    private ImpostoCfop Criar(LancamentoPdvItens lancamento)
    {
        return new ImpostoCfop
        {
            CodigoNatureza = int.Parse(lancamento.DescricaoCfop.Replace(".","")),
            TipoImposto = lancamento.Servico ? 2 : 1,
            ValorContabilImposto =lancamento.ValorTotal,
            BaseCalculoImposto = lancamento.Servico ? lancamento.ValorBaseIss : lancamento.ValorBaseIcms,
            AliquotaImposto = lancamento.Servico ? lancamento.AliquotaIss : lancamento.AliquotaIcms,
            ValorImposto = lancamento.Servico ? lancamento.ValorIss : lancamento.ValorIcms,
            IsentasImposto = 0.00m,
            OutrosImposto = 0.00m
        };
    }
}
