/*
 * Fetches two "BIR" lists, event groups and event news. Each call resolves the base URL and
 * headers, wraps the endpoint URL with an empty JSON body, and POSTs it to UrlApps.UrlAPI. Both
 * methods return Data's JSON strings unparsed, or null when Data is null or empty, so callers must
 * handle null rather than an empty list.
 */
using HealthCare.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace HealthCare.Services.News
{
    public class NewsService
    {
        public NewsService()
        {
        }

        /// <summary>
        /// The group list comes back one JSON string per entry, and each entry is left for the
        /// caller to deserialize.
        /// </summary>
        public async Task<List<string>> GetTableEventGroup_MB()
        {
            APIGetWay aPIGetWay = new APIGetWay();
            GetWayResult getWay = await aPIGetWay.GetURL("BIR", "");
            string j_api = getWay.url + "EventGroup/GetTableEventGroup_MB";
            var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = "" });
            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
            if (result.Data != null && result.Data.Count > 0)
            {
                return result.Data;
            }
            else
            {
                return null;
            }
        }
        public async Task<List<string>> GetTableEventNewInfo_MB()
        {
            APIGetWay aPIGetWay = new APIGetWay();
            GetWayResult getWay = await aPIGetWay.GetURL("BIR", "");
            string j_api = getWay.url + "EventNew_Info/GetTableEventNewInfo_MB";
            var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = "" });
            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
            if (result.Data != null && result.Data.Count > 0)
            {
                return result.Data;
            }
            else
            {
                return null;
            }
        }
    }
}
