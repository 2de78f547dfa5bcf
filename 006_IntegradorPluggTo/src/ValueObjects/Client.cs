/*
 * Holds a client id and secret and validates them on construction; being a Notification itself, a
 * blank id or secret records a failure on the instance instead of throwing.
 */
using IntegradorPluggTo.Entities.NotificationHandle;
using IntegradorPluggTo.Utils;

namespace IntegradorPluggTo.ValueObjects
{
    public class Client :Notification
    {
        public Client(string clientId, string clientSecret)
        {
            ClientId = clientId;
            ClientSecret = clientSecret;
            ValidatingClient();
        }

        public string ClientId { get; private set; }
        public string ClientSecret { get; private set; }

        internal void ValidatingClient()
        {
            if (!ValidatingValues.ExistingValue(ClientId)
                || !ValidatingValues.ExistingValue(ClientSecret))
                AddNotificationFailure("Erro", "Todos os dados do cliente são obrigatórios.");
        }
    }
}
