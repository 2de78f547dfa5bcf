/*
 * Integration operations with implicit values, so Inserir is zero and the default.
 */
namespace Mivorio.MercosMobile.Servicos.Enumeradores
{
    public enum EnumMetodoIntegracao
    {
        Inserir,
        Buscar,
        Alterar,
        Excluir,
    }
}
