/*
 * Three strings that make up one ValePedagio entry; ModalRodoviario.ValePedagio keeps a list of
 * them.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class ValePedagio
    {
        public string EmpresaFornecedorCnpj { get; set; }
        public string EmpresaPagadoraCnpj { get; set; }
        public string NumeroComprovante { get; set; }
    }
}
