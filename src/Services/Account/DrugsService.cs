/*
 * Fetches prescription data from the "PHA" module. It uses the same gateway pattern: base URL and
 * header from APIGetWay, an APIObject with the target URL and an empty body, posted to
 * UrlApps.UrlAPI through MainFunction.CallApi. The customer lookup uses the stored login's
 * UserName; the other two lookups take an id from the caller. Results are raw JSON strings, except
 * Get_Prescription_Info_By_List_ID, which deserializes the first string into a list.
 */
using HealthCare.Data;
using HealthCare.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using System.Web;

namespace HealthCare.Services.Account
{
    public class DrugsService
    {
        LoginDatabase loginDatabase = new LoginDatabase();

        public DrugsService() { }

        public async Task<List<string>> Get_Customer_Info()
        {
            loginDatabase = new LoginDatabase();
            // Reads a single login record, and its UserName becomes the keyword for the by-phone
            // route.
            Info_Login_Data data_user = await loginDatabase.GetItems_Login_Info_Async();

            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("PHA", "");
            string url = result_get_way.url + "Prescription/GetPrescriptionList_byphone?keyword=" + data_user.UserName;

            APIObject obj = new APIObject() { url = url, json = "" };
            string json = JsonConvert.SerializeObject(obj);

            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json);

            if (result != null && result.Data != null)
            {
                return result.Data;
            }
            return null;
        }

        // Get_Prescription_Info_By_List_ID
        public async Task<List<Prescription_Info>> Get_Prescription_Info_By_List_ID(string id)
        {
            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("PHA", "");
            // The id text is wrapped in square brackets. A caller passing "3,7" produces
            // p_ids=[3,7], so several ids go in as one comma-separated string without brackets.
            string url = result_get_way.url + "Prescription/Get_Prescription_Info_By_List_ID?p_ids=[" + id+"]";

            APIObject obj = new APIObject() { url = url, json = "" };
            string json = JsonConvert.SerializeObject(obj);

            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json);

            if (result != null && result.Data != null && result.Data.Count > 0)
            {
                // The first data string holds the whole JSON array, so every prescription comes
                // from Data[0].
                return JsonConvert.DeserializeObject<List<Prescription_Info>>(result.Data[0]);
            }
            return null;
        }

        // Get Data List  GetDetailByInfoID
        public async Task<List<string>> GetDetailByInfoID(string id)
        {
            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("PHA", "");
            string url = result_get_way.url + "Prescription_Detail/GetDetailByInfoID?key=" + id;

            APIObject obj = new APIObject() { url = url, json = "" };
            string json = JsonConvert.SerializeObject(obj);

            var result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json);

            // Passes the list through, empty included.
            if (result.Data != null)
            {
                return result.Data;
            }
            return null;
        }
    }
}
