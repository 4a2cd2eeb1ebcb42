/*
 * Serves the main screens: visit history from the local MainDatabase, the patient's OPD record,
 * health-history updates, and the published app version from the Apple and Google stores. The OPD
 * calls use the same APIGetWay and MainFunction.CallApi wrapper path as the login code. The
 * patient key comes from the first stored user-project row in LoginDatabase, so a login must have
 * saved that row before Lay_Thong_Tin_Tien_Xu_Benh_An runs.
 */
using HealthCare.Data;
using HealthCare.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Text.RegularExpressions;
using System.Threading.Tasks;

namespace HealthCare.Services.Main
{
    public class MainService
    {
        LoginDatabase loginDatabase = new LoginDatabase();
        MainDatabase mainDatabase = new MainDatabase();
        public MainService()
        {
        }
        public async Task<List<History_Visit_Data>> List_History_Visit()
        {
            mainDatabase = new MainDatabase();
            return await mainDatabase.GetItems_BMI_Info_Async();
        }
        /// <summary>
        /// Keeps stored visits whose Date equals date exactly as text, so date must use the stored
        /// format. Null or empty storage returns an empty list, never null.
        /// </summary>
        public async Task<List<History_Visit_Data>> Search_History_Visit(string date)
        {
            mainDatabase = new MainDatabase();
            List<History_Visit_Data> rs = new List<History_Visit_Data>();
            var list_history_visit = await mainDatabase.GetItems_BMI_Info_Async();

            if (list_history_visit != null && list_history_visit.Count > 0)
            {
                foreach (var item in list_history_visit)
                {
                    if (item.Date == date)
                    {
                        rs.Add(item);
                    }
                }
            }                
            return rs;
        }
        public async Task<OPD_Patients_Info> Lay_Thong_Tin_Tien_Xu_Benh_An()
        {
            loginDatabase = new LoginDatabase();
            List<User_Project_Data> data_user = await loginDatabase.GetItems_User_Project_Async();
            APIGetWay aPIGetWay = new APIGetWay();
            GetWayResult getWay = await aPIGetWay.GetURL("OPD", "");
            // data_user[0] requires at least one stored user-project row. Its UserName goes
            // unencoded into the query as the patient code key.
            string j_api = getWay.url + "Patients_Info/GetByPatientsCodeMB?key=" + data_user[0].UserName;
            var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = "" });
            Result_ApiReposive<string> result = await MainFunction<OPD_Patients_Info>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
            if (result.Data != null && result.Data.Count > 0)
            {
                return JsonConvert.DeserializeObject<OPD_Patients_Info>(result.Data[0]);
            }
            else
            {
                return null;
            }
        }
        /// <summary>
        /// Queries the public iTunes lookup API for the app's bundle and returns the first result's
        /// version string. A non-success status returns null.
        /// </summary>
        public async Task<string> Get_Info_App_AppleStore()
        {
            Uri theUri = new Uri("https://itunes.apple.com/vn/lookup?bundleId=com.example.healthapp");
            using (HttpClient client = new HttpClient())
            {
                HttpResponseMessage response = await client.GetAsync(theUri);
                if (response.IsSuccessStatusCode)
                {
                    var rs = JsonConvert.DeserializeObject<InfoApp_iOS>(await response.Content.ReadAsStringAsync());
                    if (rs.results[0] != null)
                    {
                        return rs.results[0].version;
                    }
                    else
                    {
                        return null;
                    }
                }
                else
                {
                    return null;
                }
            }
        }
        /// <summary>
        /// Scrapes the Play Store page for the version. Any download or regex failure returns null,
        /// the same as when nothing matches.
        /// </summary>
        public async Task<String> Get_Info_App_CHPlay()
        {
            try
            {
                string theUri = "https://play.google.com/store/apps/details?id=com.example.healthapp";
                using (var client = new HttpClient())
                {
                    var response = await client.GetStringAsync(theUri);
                    // Captures a version that appears as [["2.15"]] in the page and returns 2.15.
                    // Only two numeric parts fit the pattern, so a version such as 1.2.3 does not
                    // match and the method returns null.
                    Match match = Regex.Match(response, pattern: "\\[\\[\\[\"(\\d+\\.\\d+)\"\\]\\]");
                    if (!string.IsNullOrEmpty(match.Value))
                    {
                        return match.Groups[1].Value;
                    }
                    else
                    {
                        return null;
                    }
                }
            }
            catch (Exception)
            {
                return null;
            }
           
        }
        /// <summary>
        /// Posts the health-history data to the OPD system. It returns a fixed success text on 200,
        /// otherwise a fixed error prefix followed by the server message. Exceptions are not caught
        /// here.
        /// </summary>
        public async Task<string> UpdatePatient_HealthHistory(Data_Put_Update_Patient_Health data)
        {
            APIGetWay aPIGetWay = new APIGetWay();
            GetWayResult getWay = await aPIGetWay.GetURL("OPD", "");

            var obj = JsonConvert.SerializeObject(data);
            string j_api = getWay.url + "Patients_Info/UpdatePatient_HealthHistoryMB";
            var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = obj });
            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
            if (result.Code == 200)
            {
                return "Đã cập nhật ";
            }
            else
            {
                return "Có lỗi xảy ra trong quá trình xử lý : " + result.Message;
            }
        }
    }
}
