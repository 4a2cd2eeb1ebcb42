/*
 * Defines a messenger message that carries a notification string through ValueChangedMessage, plus
 * a request body shaped like a Firebase Cloud Messaging legacy send payload.
 */
using CommunityToolkit.Mvvm.Messaging.Messages;
using System.Collections.Generic;

namespace HealthCare.Models
{
    public class PushNotificationReceived : ValueChangedMessage<string>
    {
        public PushNotificationReceived(string message)
            : base(message)
        {
        }
    }

    public class PushNotificationRequest
    {
        public NotificationMessageBody notification { get; set; }
        /// <summary>
        /// registration_ids starts as an empty list, so callers can add targets without a null
        /// check.
        /// </summary>
        public List<string> registration_ids { get; set; } = new List<string>();
        public object data { get; set; }
    }

    public class NotificationMessageBody
    {
        public string title { get; set; }
        public string body { get; set; }
    }
}
