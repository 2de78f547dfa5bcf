/*
 * Holds a user name and password checked at construction; if either is null, empty or whitespace,
 * the object records a failure on its own notification rather than throwing.
 */
using IntegradorPluggTo.Entities.NotificationHandle;
using IntegradorPluggTo.Utils;

namespace IntegradorPluggTo.ValueObjects
{
    public class User:Notification
    {
        public User(string userName, string password)
        {
            UserName = userName;
            Password = password;
            ValidatingUser();
        }
        
        public string Password { get; private set; }
        public string UserName { get; private set; }

        internal void ValidatingUser()
        {
            if (!ValidatingValues.ExistingValue(Password)
                || !ValidatingValues.ExistingValue(UserName))
                AddNotificationFailure("Erro", "Todos os dados do user são obrigatórios.");
        }
    }
}
