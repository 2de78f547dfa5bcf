/*
 * PlugStorage integration settings, with an on/off flag, a login email, a password and a token.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class PlugStorage
    {
        public bool Ativo { get; set; }
        public string Email { get; set; }
        public string Senha { get; set; }
        public string Empty { get; set; }
        public string Token { get; set; }
    }
}
