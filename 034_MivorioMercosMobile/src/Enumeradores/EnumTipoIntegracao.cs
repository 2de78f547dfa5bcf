/*
 * Kinds of integration, numbered from 1, so the default value zero matches none of them.
 */
namespace Mivorio.MercosMobile.Enumeradores
{
    public enum EnumTipoIntegracao
    {
        ExportacaoCliente = 1,
        Estoque = 2,
        Financeiro = 3,
        Pedido = 4,
        Promocao = 5,
        Produto = 6,
        BuscaVedendor = 7,
        ImportacaoCliente = 8,
        NotaFiscal = 9,
    }
}
