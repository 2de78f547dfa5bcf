/*
 * Carries fuel item data: the product code and the consumption UF, both strings.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class Combustivel
    {
        public string ProdutoANP { get; set; }
        public string UFConsumo { get; set; }
    }
}
