/*
 * Plain holder for the cnpj, email and access code strings, with lowercase property names.
 */
namespace Mivorio.IntegracaoSyn.Entidades
{
    public class DadosGeracaoToken
    {
        public string cnpj { get; set; }
        public string email { get; set; }
        public string codigoAcesso { get; set; }
    }
}
