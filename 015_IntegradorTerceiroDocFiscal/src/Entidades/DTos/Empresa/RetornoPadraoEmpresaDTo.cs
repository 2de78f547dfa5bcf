/*
 * Standard company reply, a message plus the CNPJ data, bound by name ignoring case.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class RetornoPadraoEmpresaDTo
    {
        public string Message { get; set; }

        public DadosEmpresaDTo Data { get; set; }
    }
}
