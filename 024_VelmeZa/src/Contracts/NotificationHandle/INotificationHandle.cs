/*
 * Declares a result holder that carries an object Value and a read-only list of
 * NotificationMessage entries. Failures can be added as a whole list or as one key and value pair,
 * and the value is set through AddNotificationValue. Two flags report which of these it holds, and
 * ClearNotification resets it.
 */
using System.Collections.Generic;
using VelmeZa.Entities.NotificationHandle;

namespace VelmeZa.Contracts.NotificationHandle;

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
