using IntegradorPluggTo.ValueObjects;
using System;

namespace IntegradorPluggTo.Entities.Config
{
    /// <summary>
    /// Access data handed to IntegrationPluggTo: the client and user credentials sent to
    /// oauth/token, the homologation flag, and the hub addresses (null keeps the code's own).
    /// </summary>
    public class DataAccess
    {
        public DataAccess(Client client, User user, bool homologation = false)
        {
            Client = client;
            User = user;
            Homologation = homologation;
        }

        public Client Client { get; private set; }

        public User User { get; private set; }

        public bool Homologation { get; private set; }

        public string UrlApi1 { get; set; }

        public string UrlApi2 { get; set; }

        /// <summary>
        /// Form-encoded body of the token request (password grant with the client credentials).
        /// </summary>
        public string ReturnAuthorizationString()
        {
            return "grant_type=password"
                + "&client_id=" + Uri.EscapeDataString(Client?.ClientId ?? string.Empty)
                + "&client_secret=" + Uri.EscapeDataString(Client?.ClientSecret ?? string.Empty)
                + "&username=" + Uri.EscapeDataString(User?.UserName ?? string.Empty)
                + "&password=" + Uri.EscapeDataString(User?.Password ?? string.Empty);
        }
    }
}
