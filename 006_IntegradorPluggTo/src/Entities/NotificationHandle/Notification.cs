/*
 * Collects the outcome of a service call: a single Value object and a growing list of failure
 * messages. Either AddNotificationFailure overload appends failures, and a non-null value replaces
 * the stored one. ClearNotification resets both, so one instance can be reused. ExistingFailure
 * and ExistingValue are computed from that state on each read, so a result can hold a value and
 * failures at once.
 */
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using IntegradorPluggTo.Contracts.NotificatrionHandle;
using IntegradorPluggTo.Utils;
using VelmeZa.Entities.NotificationHandle;

namespace IntegradorPluggTo.Entities.NotificationHandle
{
    public class Notification : INotificationHandle
    {
        /// <summary>
        /// Hidden from the debugger view; its contents show through Notifications, which returns
        /// this same list, so readers see later additions.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        internal readonly List<NotificationMessage> _notifications;

        public object Value { get; private set; }

        public IReadOnlyList<NotificationMessage> Notifications
        {
            get => _notifications;
        }

        public bool ExistingFailure
        {
            // True as soon as one message exists, whether or not Value is set.
            get => _notifications.Any();
        }

        public bool ExistingValue
        {
            get => Value != null;
        }

        public Notification() => _notifications = new List<NotificationMessage>();

        public void AddNotificationFailure(IReadOnlyList<NotificationMessage> notification)
        {
            if (notification == null) return;
            // Copying first lets a caller pass this instance's own Notifications without changing
            // the list while it is being enumerated; duplicates are kept and order is preserved.
            notification.ToList().ForEach(x => _notifications.Add(x));
        }

        public void AddNotificationFailure(string key, string value)
        {
            // The message is skipped only when both key and value fail the check, so a message
            // with just one of them is still recorded.
            if (!ValidatingValues.ExistingValue(key) && !ValidatingValues.ExistingValue(value)) return;
            _notifications.Add(new NotificationMessage(key, value));
        }

        /// <summary>
        /// Null never overwrites: after AddNotificationValue(x) and then
        /// AddNotificationValue(null), Value is still x; only ClearNotification resets it.
        /// </summary>
        public void AddNotificationValue(object data) => Value = data ?? Value;

        public void ClearNotification()
        {
            Value = null;
            _notifications.Clear();
        }
    }
}
