/*
 * Reads medical card data. One call on the "OPD" module fetches an old card record and
 * deserializes the first returned JSON string. Two calls on the "FICO" module return raw JSON
 * strings: one for a card's usage detail and one for bill details of a list of card ids. Each call
 * follows the gateway envelope pattern with an empty body.
 */
using HealthCare.Data;
using HealthCare.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace HealthCare.Services.Account
{
    public class MedicalCardService
    {
        public MedicalCardService() { }

        public async Task<MedicalCard_Old> GetOldMedicalCard(string idcard)
        {
            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("OPD", "");
            string url = result_get_way.url + "Medical_Card_Info/GetOldMedicalCard?cardInfoId=" + idcard;

            APIObject obj = new APIObject() { url = url, json = "" };
            string json = JsonConvert.SerializeObject(obj);

            var result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json);

            // No data or an empty list returns null instead of a card.
            if (result.Data != null && result.Data.Count > 0)
            {
                return JsonConvert.DeserializeObject<MedicalCard_Old>(result.Data[0]);
            }
            return null;
        }

        public async Task<List<string>> GetMedicalCardUseDetail(string card_code)
        {
            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("FICO", "");
            string url = result_get_way.url + "InVoice_Payment/GetMedicalCardUseDetail?cardCode=" + card_code;

            APIObject obj = new APIObject() { url = url, json = "" };
            string json = JsonConvert.SerializeObject(obj);

            var result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json);

            // Data is returned untouched, so callers may receive null as well as an empty list.
            return result.Data;
        }

        public async Task<List<string>> GetBillDetailWithMedicalCardList(string card_medical_code)
        {
            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("FICO", "");
            // The caller's string becomes the cardInfoIdList value verbatim, so several ids must
            // already be joined in the form the server reads.
            string url = result_get_way.url + "Bill_Info/GetBillDetailWithMedicalCardList?cardInfoIdList=" + card_medical_code;

            APIObject obj = new APIObject() { url = url, json = "" };
            string json = JsonConvert.SerializeObject(obj);

            var result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json);
            // Same as GetMedicalCardUseDetail: null and empty results both reach the caller
            // unchanged.
            return result.Data;
        }
    }



}
