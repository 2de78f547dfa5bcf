/*
 * Declares a parameter type with no fields, so Newtonsoft.Json writes it as an empty object.
 */
namespace Mivorio.Empresarial.IntegracaoTalroLix.Parametros
{
    public class ParametrosRequisicaoCotacao
    {
    }
}
