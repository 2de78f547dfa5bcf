/*
 * Holds the two session tokens the portal returns at login.
 */
namespace Mivorio.Empresarial.IntegracaoDUIMP.Models
{
    public class Tokens
    {
        public string AuthorizationToken { get; set; }
        public string XCSRFToken { get; set; }
    }
}
