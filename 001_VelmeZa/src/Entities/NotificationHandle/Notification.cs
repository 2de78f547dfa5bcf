/*
 * Collects the validation messages and the result value of one operation. Services add failures or
 * a value; ExistingFailure and ExistingValue let the caller tell the outcome. ClearNotification
 * resets both.
 */
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Utils;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;

namespace VelmeZa.Entities.NotificationHandle
{
    ///<summary>Class responsible for recording notifications that occur in the operation.</summary>
    public class Notification : INotificationHandle
    {
        /// <summary>
        /// Callers see the list only through Notifications, which does not offer Add or Clear.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        internal readonly List<NotificationMessage> _notifications;

        public object Value { get; private set; }
        public IReadOnlyList<NotificationMessage> Notifications
        {
            get { return _notifications; }
        }

        public bool ExistingFailure
        {
            // True as soon as one message of any kind has been added.
            get { return _notifications.Any(); }
        }

        public bool ExistingValue
        {
            get { return !(Value is null); }
        }

        public Notification()
            => _notifications = new List<NotificationMessage>();

        ///<summary>Method responsible to inserting notification validation message.</summary>
        public void AddNotificationFailure(IReadOnlyList<NotificationMessage> notification)
        {
            // A null list is ignored; otherwise each message is appended in order, and duplicates
            // are kept.
            if (notification is null)
                return;

            notification.ToList().ForEach(x => _notifications.Add(x));
        }

        ///<summary>Method responsible to inserting notification validation message.</summary>
        public void AddNotificationFailure(string key, string value)
        {
            // Skips only when ValidatingValues.ExistingValue rejects both key and value, so a
            // message with just a key or just a value is still recorded.
            if (!ValidatingValues.ExistingValue(key)
                && !ValidatingValues.ExistingValue(value))
                return;

            _notifications.Add(new NotificationMessage(key, value));
        }

        ///<summary>Method responsible to inserting notification of return value.</summary>
        public void AddNotificationValue(object data)
            => Value = data ?? Value;

        ///<summary>Method responsible to clear notifications.</summary>
        public void ClearNotification()
        {
            Value = null;
            _notifications.Clear();
        }
    }
}
