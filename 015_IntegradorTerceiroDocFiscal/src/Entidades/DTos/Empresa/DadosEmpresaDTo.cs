/*
 * Company data holding only the CNPJ, nested as Data in RetornoPadraoEmpresaDTo.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class DadosEmpresaDTo
    {
        public string Cnpj { get; set; }
    }
}
