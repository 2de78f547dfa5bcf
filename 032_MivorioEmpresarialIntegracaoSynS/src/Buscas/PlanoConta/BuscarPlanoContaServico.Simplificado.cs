/*
 * Lists the accounting accounts of a branch's company for given account codes. Each account is
 * mapped into a PlanoContaContabil stamped with the branch entity's CPF/CNPJ.
 */
using System.Linq;
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.PlanoConta;

public class BuscarPlanoContaServico
{
    private readonly BancoContextoBase _contexto;

    public BuscarPlanoContaServico(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }

    /// <summary>
    /// A Tipo of 0 maps to Analitica, and any other value maps to Sintetica. The linked code is
    /// copied unchanged into the accounting office's code.
    /// </summary>
    private PlanoContaContabil CriarPlanoConta(BD.Tabelas.PlanoConta planoConta, Entidade entidade)
    {
        var planoContaRetorno = new PlanoContaContabil
        {
            CnpjFilial = entidade.NumeroCPFCNPJ,

            TipoContaContabil = planoConta.Tipo == 0
                ? TipoContaContabil.Analitica
                : TipoContaContabil.Sintetica,

            ClassificacaoContaContabil = planoConta.DescricaoClassificacao,
            CodigoContaContabil = planoConta.CodigoConta,
            NomeContaContabil = planoConta.DescricaoConta,
            CodigoContaContabilEscritorioContabil = planoConta.CodigoContaVinculada
        };

        return planoContaRetorno;
    }

    /// <summary>
    /// The accounts with the given codes in the chart of the branch's company, with the branch's
    /// CNPJ.
    /// </summary>
    public List<PlanoContaContabil> Buscar(List<int> codigosConta, int codigoFilial)
    {
        // First throws if the branch, or the entity it points to, does not exist, so an unknown
        // branch code fails rather than returning an empty list.
        var filial = _contexto.Filiais.First(x => x.Codigo == codigoFilial);
        var entidade = _contexto.Entidades.First(x => x.Codigo == filial.CodigoEntidade);

        // Accounts are matched within the branch's company, so identical codes in other companies
        // are excluded. Codes with no account are simply absent. Results sort by the
        // classification text, as strings. ToList runs before mapping, so CriarPlanoConta runs in
        // memory.
        return _contexto.PlanoContas
            .Where(x => x.CodigoEmpresa == filial.CodigoEmpresa && codigosConta.Contains(x.CodigoConta))
            .OrderBy(x => x.DescricaoClassificacao)
            .ToList()
            .Select(x => CriarPlanoConta(x, entidade))
            .ToList();
    }
}
