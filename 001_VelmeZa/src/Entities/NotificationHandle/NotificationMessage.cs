/*
 * Immutable key and text pair, set only through the constructor, used as one failure message in
 * notification results.
 */
namespace VelmeZa.Entities.NotificationHandle
{
    public class NotificationMessage
    {
        public NotificationMessage(string key, string value)
        {
            Key = key;
            Value = value;
        }

        public string Key { get; private set; }

        public string Value { get; private set; }
    }
}
