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
    /// Type 0 maps to an analytic account. Any other value maps to a synthetic one. The CNPJ comes
    /// from the given entity, not from the plan row.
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
}
