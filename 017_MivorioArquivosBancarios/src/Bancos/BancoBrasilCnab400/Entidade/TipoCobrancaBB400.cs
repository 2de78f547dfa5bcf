/*
 * Lists the collection kinds as explicit integer codes that skip 3, 5 and 6.
 */
namespace Mivorio.ArquivosBancarios.Bancos.BancoBrasilCnab400.Entidade
{
    public enum TipoCobrancaBB400
    {
        Simples = 1,
        Vinculada = 2,
        Descontada = 4,
        CobrancaSimplesCarteira = 7,
        Vendor = 8
    }
}
