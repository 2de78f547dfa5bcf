/*
 * Has no JsonProperty attributes, so when it is nested in NotasTransmissao its JSON keys are the
 * property names unchanged.
 */
namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Consultar
{
    public class IdentificacaoRps
    {
        public string Tipo { get; set; }
        public string Serie { get; set; }
        public string Numero { get; set; }
        public string CodigoAutorizacaoEmissaoDocumentosFiscais { get; set; }
    }
}
