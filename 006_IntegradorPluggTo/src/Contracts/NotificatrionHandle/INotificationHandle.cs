/*
 * Contract for an operation result that carries at most one value object plus a list of keyed
 * failure messages. The service contracts here return it, and callers check ExistingFailure and
 * ExistingValue before reading Value.
 */
using IntegradorPluggTo.Entities.NotificationHandle;
using VelmeZa.Entities.NotificationHandle;
using System.Collections.Generic;

namespace IntegradorPluggTo.Contracts.NotificatrionHandle
{
    public interface INotificationHandle
    {
        object Value { get; }

        IReadOnlyList<NotificationMessage> Notifications { get; }

        bool ExistingFailure { get; }

        bool ExistingValue { get; }

        void AddNotificationFailure(IReadOnlyList<NotificationMessage> notification);

        void AddNotificationFailure(string key, string value);

        void AddNotificationValue(object data);

        void ClearNotification();
    }
}
