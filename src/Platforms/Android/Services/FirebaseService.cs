/*
 * Android messaging service for Firebase Cloud Messaging. It keeps the latest registration token
 * in MAUI Preferences under "DeviceToken" and turns each incoming message into a local
 * notification. Tapping the notification opens MainActivity with the message's data pairs attached
 * as intent extras. The notification uses MainActivity's channel id and notification id.
 */
using Android.App;
using Android.Content;
using AndroidX.Core.App;
using Firebase.Messaging;
using Microsoft.Maui.Storage;

namespace HealthCare.Platforms.Android.Services
{
    [Service(Exported = true)]
    [IntentFilter(new[] { "com.google.firebase.MESSAGING_EVENT" })]
    public class FirebaseService : FirebaseMessagingService
    {
        public FirebaseService()
        {
        }

        public override void OnNewToken(string token)
        {
            base.OnNewToken(token);

            // The key is replaced on every token refresh, so later reads of "DeviceToken" see the
            // current token.
            if(Preferences.ContainsKey("DeviceToken"))
            {
                Preferences.Remove("DeviceToken");
            }

            Preferences.Set("DeviceToken", token);
        }

        public override void OnMessageReceived(RemoteMessage message)
        {
            base.OnMessageReceived(message);

            var notification = message.GetNotification();

            // GetNotification returns null for data-only messages. The ?. then passes a null title
            // and body, and the data pairs still reach the intent.
            SendNotification(notification?.Body, notification?.Title, message.Data);
        }

        void SendNotification(string messageBody, string title, IDictionary<string, string> data)
        {
            var intent = new Intent(this, typeof(MainActivity));
            // ClearTop with SingleTop reuses a MainActivity already on top of the stack instead of
            // starting a new one.
            intent.AddFlags(ActivityFlags.ClearTop);
            intent.AddFlags(ActivityFlags.SingleTop);

            foreach (var key in data.Keys)
            {
                var value = data[key];
                intent.PutExtra(key, value);
            }

            // The request code and notification id are fixed, and UpdateCurrent is set. Each new
            // message therefore replaces the previous extras and the previous notification rather
            // than stacking.
            var pendingIntent = PendingIntent.GetActivity(this, MainActivity.NotificationID, intent, PendingIntentFlags.Immutable | PendingIntentFlags.UpdateCurrent);
            // SetAutoCancel dismisses the notification once it is tapped.
            var notificationBuilder = new NotificationCompat.Builder(this, MainActivity.Channel_ID)
                            .SetContentTitle(title)
                            .SetSmallIcon(Resource.Mipmap.appicon)
                            .SetContentText(messageBody)
                            .SetChannelId(MainActivity.Channel_ID)
                            .SetContentIntent(pendingIntent)
                            .SetAutoCancel(true)
                            .SetPriority(NotificationCompat.PriorityMax);

            var notificationManager = NotificationManagerCompat.From(this);
            notificationManager.Notify(MainActivity.NotificationID, notificationBuilder.Build());
        }
    }
}
