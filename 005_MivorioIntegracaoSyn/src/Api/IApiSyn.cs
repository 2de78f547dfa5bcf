/*
 * Service client contract implemented by ApiSyn: one call requests a token, the other inserts data
 * with a token.
 */
using Mivorio.IntegracaoSyn.Entidades;

namespace Mivorio.IntegracaoSyn.Api
{
    public interface IApiSyn
    {
        RetornoGeracaoToken RetornarTokenEscritorio(object dados);

        RetornoInsercaoDadosSyn Inserir(object dados, string token);
    }
}
