/*
 * Decides whether the reform-tax schemas apply to a company, for derived search services that
 * share the protected Contexto.
 */
using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.IntegracaoSyn.Resources;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;

public abstract class BuscarImpostosIbsCbsBase
{
    protected readonly BancoContextoBase Contexto;

    protected BuscarImpostosIbsCbsBase(BancoContextoBase contexto)
    {
        Contexto = contexto;
    }

    /// <summary>
    /// With no configuration row, or with the flag off, the result is false. Before the cutoff date
    /// in the code, the company's regime must also exceed 1; after that date the flag alone
    /// decides.
    /// </summary>
    protected bool IsUtilizaReformaTributaria(int codigoEmpresa)
    {
        var retorno = Contexto.ObterTabela<ConfiguracoesPadraoSistema>()
                              ?.FirstOrDefault()
                              ?.UtilizaSchemasReformaTributaria ?? false;

        if (retorno && DateTime.Today < new DateTime(2027, 1, 1))
        {
            retorno = ObterTipoRegimeTributacaoEmpresa(codigoEmpresa) > 1;
        }

        return retorno;
    }

    /// <summary>
    /// A missing company yields 0, which fails the regime check.
    /// </summary>
    private int ObterTipoRegimeTributacaoEmpresa(int codigoEmpresa)
    {
        return Contexto.Empresas
                       .FirstOrDefault(x => x.Codigo == codigoEmpresa)
                       ?.RegimeTributacao ?? 0;
    }
}
