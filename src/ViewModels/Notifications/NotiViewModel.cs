/*
 * Sends a push notification to one device token and counts it on the app badge. The PushNofi
 * command creates a PushNotiService, awaits its push to the token given to the constructor, and
 * then raises BadgeCounterService's count by one. The private PushNotifications method builds a
 * payload for the FCM HTTP endpoint and posts it with a server key, along with a FirebaseAdmin
 * Message carrying the same title, body and data plus an APNs badge.
 */
using Microsoft.Maui.Controls;
using System.Windows.Input;
using Microsoft.Maui.ApplicationModel;
using FirebaseAdmin.Messaging;
using System.Collections.Generic;
using HealthCare.Models;
using HealthCare.Services.Notifications;
using Newtonsoft.Json;
using System.Text;

namespace HealthCare.ViewModels.Notifications
{
    public class NotiViewModel : BaseViewModel
    {
        #region property
        private string _deviceToken;
        public string DeviceToken
        {
            get { return _deviceToken; }
            set { SetProperty(ref _deviceToken, value); }
        }
        #endregion

        PushNotiService pushNoti;
        public ICommand PushNofi { get; private set; }
        public ICommand BackCommand { get; private set; }

        public NotiViewModel(string deviceToken)
        {
            DeviceToken = deviceToken;

            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });

            PushNofi = new Command(async () =>
            {
                pushNoti = new PushNotiService();
                // Uses the constructor's deviceToken captured by the lambda, not the DeviceToken
                // property, so later changes to DeviceToken do not change the target.
                await pushNoti.Push_Notifications(deviceToken);
                // Runs only after the push call completes; if that call throws, the badge count is
                // not raised.
                BadgeCounterService.SetCount(BadgeCounterService.Count + 1);
            });

        }

     
        private async void  PushNotifications()
        {
           
            // The same NavigationID pair is stored twice because Message.Data takes string values
            // while Aps.CustomData takes object values.
            Dictionary<string, string> data = new Dictionary<string, string>();
            data.Add("NavigationID", "Toa Thuốc");
            Dictionary<string, object> dataObject = new Dictionary<string, object>();
            dataObject.Add("NavigationID", "Toa Thuốc");

            PushNotificationRequest pushNotificationRequest = new PushNotificationRequest();
            var notification = new NotificationMessageBody()
            {
                title = "Sample Clinic",
                body = "Thông báo mới",
            };

            pushNotificationRequest.notification = notification;


            pushNotificationRequest.data = data;
            List<String> Ids = new List<string>();
            Ids.Add(DeviceToken);
            pushNotificationRequest.registration_ids = Ids;
            var newManyMessage = new FirebaseAdmin.Messaging.Message()
            {
                Token = DeviceToken,
                Notification = new FirebaseAdmin.Messaging.Notification { Title = "Sample Clinic", Body = "Thông báo mới" },
                Data = data,
            };
            newManyMessage.Apns = new ApnsConfig()
            {
                Aps = new Aps() { Badge = 15, CustomData = dataObject },
            };
            String fcm_url = "https://fcm.googleapis.com/fcm/send";
            var serverKey = "YOUR_FCM_SERVER_KEY";
            using (var client = new HttpClient())
            {
                client.DefaultRequestHeaders.Authorization =
                       new System.Net.Http.Headers.AuthenticationHeaderValue("key", "=" + serverKey);
                // The posted body is pushNotificationRequest serialized with Newtonsoft.Json; on
                // status 200 the token is written to the console, and other statuses produce no
                // output.
                var json = JsonConvert.SerializeObject(pushNotificationRequest);
                var content = new StringContent(json, Encoding.UTF8, "application/json");
                var result = await client.PostAsync(fcm_url, content);
                if (result.StatusCode == System.Net.HttpStatusCode.OK)
                {
                    Console.WriteLine("token : " + DeviceToken);
                }
            }
        }
    }
}
