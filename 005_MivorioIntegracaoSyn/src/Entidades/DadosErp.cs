/*
 * Holds the client and office CNPJs, the e-mail, and the cached token with its last generation
 * time. It also holds fixed read-only values for the CNPJ and the access codes.
 */
using System;

namespace Mivorio.IntegracaoSyn.Entidades
{
    public class DadosErp
    {
        public string CnpjCliente { get; set; }
        public string CnpjEscritorio { get; set; }
        public string Email { get; set; }
        public string EmailEscritorio { get; } = "contato@escritorio.example";
        public bool Homologacao { get; }
        public string Token { get; set; }
        /// <summary>
        /// Nullable, so the absence of a generation time can be represented.
        /// </summary>
        public DateTime? TokenUltimaGeracao { get; set; }
        public string CnpjMivorioToken { get; } = "<CNPJ_TOKEN>";
        public string CodigoAcessoProducao { get; } = "<CODIGO_ACESSO_PRODUCAO>";
        public string CodigoAcessoHomologacao { get; } = "<CODIGO_ACESSO_HOMOLOGACAO>";
    }
}
