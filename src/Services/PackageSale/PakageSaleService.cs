/*
 * Fetches package-sale lists and banners through the BIR module gateway. Each method builds its
 * endpoint on the gateway URL and wraps it with empty json in an APIObject. It then posts that to
 * UrlApps.UrlAPI with the gateway header and returns the envelope's Data items.
 */
using HealthCare.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Net.Http.Headers;
using System.Threading.Tasks;
using System.Net.Http;
using HealthCare.Data;

namespace HealthCare.Services.PackageSale
{
    public class PakageSaleService
    {
        LoginDatabase loginDatabase = new LoginDatabase();

        public PakageSaleService()
        {

        }
        #region Package_Info
        public async Task<List<string>> GetPackageSaleList()
        {
            APIGetWay apigetway = new APIGetWay();
            GetWayResult getWay = await apigetway.GetURL("BIR");
            string url = getWay.url + "PackageSale_Info/GetPackageSaleList";
            APIObject data = new APIObject { url = url, json = "" };
            string jsondata = JsonConvert.SerializeObject(data);
            Result_ApiReposive<string> result = await HealthCare.Services.MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, jsondata);

            // Null stands for a failed call, a null envelope and an empty list alike, so callers
            // cannot tell these cases apart.
            if (result != null && result.Data != null && result.Data.Count > 0)
            {
                return result.Data;
            }
            return null;
        }
        public async Task<List<string>> GetPackageSaleBannerByPackageSaleId(string id)
        {
            APIGetWay apigetway = new APIGetWay();
            GetWayResult getWay = await apigetway.GetURL("BIR");
            // The interpolated string already holds the id, so string.Format gets no placeholders
            // and returns the text unchanged; the id goes into the query as given.
            string url = getWay.url + string.Format($"PackageSale_Info/GetPackageSaleBannerByPackageSaleIdMB?packageSaleId={id}");
            APIObject data = new APIObject { url = url, json = "" };
            string jsondata = JsonConvert.SerializeObject(data);
            Result_ApiReposive<string> result = await HealthCare.Services.MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, jsondata);

            if (result != null && result.Data != null && result.Data.Count > 0)
            {
                return result.Data;
            }
            return null;
        }
        #endregion
    }
}
