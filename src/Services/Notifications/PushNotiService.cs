/*
 * Keeps an app-wide badge count and asks the admin gateway to push notifications to a device.
 * Setting the count raises CountChanged with the new value and a null sender, even when the value
 * has not changed. Push_Notifications puts the token into the target URL, wraps it in an APIObject
 * and posts it to the fixed UrlApps.UrlAPI address, ignoring the reply.
 */
using HealthCare.Data;
using HealthCare.Models;
using Newtonsoft.Json;
using System;
using System.Threading.Tasks;

namespace HealthCare.Services.Notifications
{
    public static class BadgeCounterService
    {
        private static int _count;
        public static int Count
        {
            get => _count;
            private set
            {
                _count = value;
                CountChanged?.Invoke(null, _count);
            }
        }
        public static void SetCount(int count)
        {
            Count = count;
        }
        public static event EventHandler<int> CountChanged;
    }
    public class PushNotiService
    {
        public async Task Push_Notifications(string deviceToken)
        {
            APIGetWay apigetway = new APIGetWay();
            GetWayResult getWay = await apigetway.GetURL("ADM");
            string url = getWay.url + "Patients_Info/EventPushNotificationsMB?deviceToken=" + deviceToken;
            APIObject data = new APIObject { url = url, json = "" };
            string jsondata = JsonConvert.SerializeObject(data);
            await HealthCare.Services.MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, jsondata);
        }
    }
}
