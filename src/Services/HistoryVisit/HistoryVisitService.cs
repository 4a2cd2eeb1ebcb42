/*
 * Fetches visit results from several remote services and caches visit services and visit images
 * locally in HistoryVisitDatabase. Each remote method asks APIGetWay for a base url and header by
 * service code (OPD, LIS, IMG, XRAY or LAB). It then wraps the target url in an APIObject and
 * POSTs it to UrlApps.UrlAPI through MainFunction.CallApi. Get_Data_History_Visit_Detail replaces
 * cached rows, and the reader methods at the end only query the local tables. Other results come
 * back either as the first Data entry deserialized into a model or as the raw list of JSON
 * strings.
 */
using HealthCare.Data;
using HealthCare.Models;
using Newtonsoft.Json;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace HealthCare.Services.HistoryVisit
{
    public class HistoryVisitService
    {
        /// <summary>
        /// Both fields are reassigned at the start of each method that uses them, so no instance
        /// carries over between calls.
        /// </summary>
        private HistoryVisitDatabase historyvisitDatabase;
        private APIGetWay aPIGetWay;
        public HistoryVisitService()
        {

        }
        /// <summary>
        /// Refreshes one of two caches depending on its inputs and reports the outcome through
        /// Result_History_Visit. An exception yields null instead of a result, so callers must
        /// check for null.
        /// </summary>
        public async Task<Result_History_Visit> Get_Data_History_Visit_Detail(string visit_code,string id_visit,string url,string header)
        {
            try
            {
                aPIGetWay = new APIGetWay();
                historyvisitDatabase = new HistoryVisitDatabase();

                Result_History_Visit rs = new Result_History_Visit();
                // When header, visit_code and url are all non-empty, the caller's own url and
                // header are used for the image lookup. If any of them is empty, the OPD gateway
                // and id_visit are used instead, and visit_code is ignored.
                if (!string.IsNullOrEmpty(header) && !string.IsNullOrEmpty(visit_code) && !string.IsNullOrEmpty(url))
                {
                    string api = url + "IMG_Info_Detail/GetImgDetailByVisitCode?visitcode=" + visit_code;
                    string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });
                    Result_ApiReposive<string> data = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", header, Data_api);
                    // On a null response or null Data, the image cache is left untouched and rs is
                    // returned as constructed, with no Code or Mess set here.
                    if (data != null && data.Data != null)
                    {
                        // Stored images are deleted before saving, so a non-null but empty Data
                        // list clears the cache and still reports success.
                        await historyvisitDatabase.Delete_Image_History_Visit_Info();
                        foreach (string item in data.Data)
                        {
                            Result_IMG data_item = JsonConvert.DeserializeObject<Result_IMG>(item);
                            await historyvisitDatabase.SaveItem__IMG_History_Visit_Async(data_item);
                        }
                        rs.Code = 0;
                        rs.Mess = "Thành công";
                    }

                }
                else
                {
                    GetWayResult getWay = await aPIGetWay.GetURL("OPD", "");

                    string api = getWay.url + "Patients_Visit_Services/GetList_ByVisit?id_visit=" + id_visit;
                    string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });
                    Result_ApiReposive<string> data = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, Data_api);
                    // A 200 with entries replaces the visit cache. A 200 with no entries and a 204
                    // both report Code 0 with not-found text, and anything else gives Code 1. Code
                    // 0 covers both the found and not-found cases, so callers tell them apart by
                    // Mess.
                    if (data != null && data.Code == 200)
                    {
                        if (data.Data.Count > 0)
                        {
                            rs.Code = 0;
                            rs.Mess = "Thành công";
                            if (data.Data != null)
                            {
                                // Old visit rows are removed only once entries exist, so a
                                // not-found answer keeps the previous visit's cache.
                                await historyvisitDatabase.Delete_History_Visit_Info();
                                foreach (string item in data.Data)
                                {
                                    HealthCare.Models.HistoryVisit data_item = JsonConvert.DeserializeObject<HealthCare.Models.HistoryVisit>(item);
                                    await historyvisitDatabase.SaveItem_History_Visit_Async(data_item);
                                }
                            }
                        }
                        else
                        {
                            rs.Code = 0;
                            rs.Mess = "Không tìm thấy dữ liệu phù hợp trên hệ thống !";
                        }
                    }
                    else if (data.Code == 204)
                    {
                        rs.Code = 0;
                        rs.Mess = "Không tìm thấy dữ liệu phù hợp trên hệ thống !";
                    }

                    else
                    {
                        rs.Code = 1;
                        rs.Mess = "Có lỗi xảy ra trong quá trình xử lý :";
                    }
                }
              

                return rs;
            }
            catch (System.Exception)
            {
                return null;
            }

        }
        /// <summary>
        /// Fetches a print result from LIS by key and returns its first entry. When nothing comes
        /// back, the caller gets a new, empty Items_SA_DT rather than null.
        /// </summary>
        public async Task<Items_SA_DT> Get_Data_Item_SA_DT(string id)
        {
            aPIGetWay = new APIGetWay();
            GetWayResult result = await aPIGetWay.GetURL("LIS", "");
            Items_SA_DT rs = new Items_SA_DT();
            string api = result.url  + "Patient_Visit_LIS/GetDataPrintResult4?key=" + id;
            string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });
            Result_ApiReposive<string> data = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result.header, Data_api);
            if (data != null && data.Data != null && data.Data.Count > 0)
            {
                // A non-null but empty list is skipped, so Data[0] is read only when it exists.
                rs = JsonConvert.DeserializeObject<Items_SA_DT>(data.Data[0]);

                return rs;
            }
            return rs;
        }
        /// <summary>
        /// Returns the raw JSON strings from the IMG service for the given id list, or null when
        /// there is no response or no Data.
        /// </summary>
        public async Task< List<string>> Get_ImageInfo_by_Array(string id)
        {
            aPIGetWay = new APIGetWay();
            GetWayResult result = await aPIGetWay.GetURL("IMG", "");
            string api = result.url + "IMG_Info_Detail/Get_ImageInfo_by_Array?ArrayIMG_Info=" + id;
            string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });
            Result_ApiReposive<string> data = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result.header, Data_api);
            if (data != null && data.Data != null)
            {


                return data.Data;
            }
            return null;
        }
        /// <summary>
        /// Follows the same pattern as Get_Data_Item_SA_DT against GetDataPrintResult5, defaulting
        /// to an empty Item_DT_KX_TL.
        /// </summary>
        public async Task<Item_DT_KX_TL> GetDataPrintResult5(string id)
        {
            aPIGetWay = new APIGetWay();
            GetWayResult result = await aPIGetWay.GetURL("LIS", "");
            Item_DT_KX_TL rs = new Item_DT_KX_TL();
            string api = result.url + "Patient_Visit_LIS/GetDataPrintResult5?key=" + id;
            string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });
            Result_ApiReposive<string> data = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result.header, Data_api);
            if (data != null && data.Data != null && data.Data.Count > 0)
            {
                rs = JsonConvert.DeserializeObject<Item_DT_KX_TL>(data.Data[0]);

                return rs;
            }
            return rs;
        }
        /// <summary>
        /// Reads patient info for one visit from LIS; an empty response gives a new
        /// GetPatientInfoLis_DT instead of null.
        /// </summary>
        public async Task<GetPatientInfoLis_DT> GetPatientInfoLis_DT(string id)
        {
            aPIGetWay = new APIGetWay();
            GetWayResult result = await aPIGetWay.GetURL("LIS", "");
            GetPatientInfoLis_DT rs = new GetPatientInfoLis_DT();
            string api = result.url + "Patient_Visit_LIS/GetPatientInfoLis_DT_MB?PatientVisitId=" + id;
            string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });
            Result_ApiReposive<string> data = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result.header, Data_api);
            if (data != null && data.Data != null && data.Data.Count > 0)
            {
                rs = JsonConvert.DeserializeObject<GetPatientInfoLis_DT>(data.Data[0]);

                return rs;
            }
            return rs;
        }
        /// <summary>
        /// The int key is sent through ToString, and an empty response gives an empty
        /// GetByImgInfoId.
        /// </summary>
        public async Task<GetByImgInfoId> GetImageInfo1(int id)
        {
            aPIGetWay = new APIGetWay();
            GetWayResult result = await aPIGetWay.GetURL("IMG", "");
            GetByImgInfoId rs = new GetByImgInfoId();
            string api = result.url + "IMG_Info_Detail/GetByImgInfoId1?key=" + id.ToString();
            string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });
            Result_ApiReposive<string> data = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result.header, Data_api);
            if (data != null && data.Data != null && data.Data.Count > 0)
            {
                rs = JsonConvert.DeserializeObject<GetByImgInfoId>(data.Data[0]);

                return rs;
            }
            return rs;
        }

        /// <summary>
        /// Returns the XRAY service's entries for a visit code as raw strings. It returns an empty
        /// list, never null, when nothing comes back.
        /// </summary>
        public async Task<List<string>> GetPacsResult(string id)
        {
            aPIGetWay = new APIGetWay();
            GetWayResult result = await aPIGetWay.GetURL("XRAY", "");
            List<string> rs = new List<string>();
            string api = result.url + "HistoryShare/GetList_ByVisit?visit_code=" + id;
            string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });
            Result_ApiReposive<string> data = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result.header, Data_api);
            if (data != null && data.Data != null)
            {
                return data.Data;
            }
            return rs;
        }
        public async Task<List<string>> GetHISListByServiceCode(string visit_code)
        {
           
             aPIGetWay = new APIGetWay();
             GetWayResult result = await aPIGetWay.GetURL("LAB", "");
            List<string> rs = new List<string>();
            string api = result.url + "LAB_Result/SP_HIS_get_Result?visitCode=" + visit_code;
            string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });
            // CallApi is typed with List<string> here, yet the result is still read as
            // Result_ApiReposive<string>. The Data strings are returned as is, or an empty list
            // when they are absent.
            Result_ApiReposive<string> data = await MainFunction<List<string>>.CallApi(UrlApps.UrlAPI, "POST", result.header, Data_api);
            if (data != null && data.Data != null)
            {
                return data.Data;
            }
            return rs;
        }
        /// <summary>
        /// Unlike GetHISListByServiceCode, a missing response gives null here, so callers must test
        /// for it.
        /// </summary>
        public async Task<List<string>> GetListTestCode_MB()
        {
            aPIGetWay = new APIGetWay();
            GetWayResult result = await aPIGetWay.GetURL("LAB", "");
            
            string api = result.url + "LAB_Result/GetListTestCode_MB";
            string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });
            Result_ApiReposive<string> data = await MainFunction<List<string>>.CallApi(UrlApps.UrlAPI, "POST", result.header, Data_api);
            if (data != null && data.Data != null)
            {
                return data.Data;
            }
            return null;
        }
        public async Task<List<string>> GetPatientAndServiceKLLK(string patient_visit_id)
        {
            aPIGetWay = new APIGetWay();
            GetWayResult result = await aPIGetWay.GetURL("OPD", "");
            List<string> rs = new List<string>();
            // patient_visit_id goes into the visitidlist query as given, and the method returns an
            // empty list when nothing comes back.
            string api = result.url + "Patients_Visit_Services/GetPatientAndServiceKLLK?visitidlist=" + patient_visit_id;
            string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });
            Result_ApiReposive<string> data = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result.header, Data_api);
            if (data != null && data.Data != null)
            {
                return data.Data;
            }
            return rs;
        }
        /// <summary>
        /// The readers from here on only query HistoryVisitDatabase and never contact a server.
        /// Their rows are whatever was last saved to the local tables.
        /// </summary>
        public async Task<List<HistoryVisit_Data>> Get_List_History_Visit()
        {

            historyvisitDatabase = new HistoryVisitDatabase();
            return await historyvisitDatabase.GetItems_History_Visit_Async();
        }
        public async Task<List<HistoryVisit_Data>> Get_List_History_Visit_Selected(string ma_dich_vu)
        {

            historyvisitDatabase = new HistoryVisitDatabase();
            return await historyvisitDatabase.GetItems_History_Visit_Selected_Async(ma_dich_vu);
        }
        public async Task<List<HistoryVisit_Data>> GetItems_History_Visit_By_Group_Code_Async(string group_code)
        {
            historyvisitDatabase = new HistoryVisitDatabase();
            return await historyvisitDatabase.GetItems_History_Visit_By_Group_Code_Async(group_code);
        }
        public async Task<List<HistoryVisit_Data>> GetItems_History_Visit_By_Group_View_Code_Async(string group_view_code)
        {
            historyvisitDatabase = new HistoryVisitDatabase();
            return await historyvisitDatabase.GetItems_History_Visit_By_Group_View_Code_Async(group_view_code);
        }
        /// <summary>
        /// Reads the image rows, which the visit_code branch of Get_Data_History_Visit_Detail
        /// replaces.
        /// </summary>
        public async Task<List<Result_IMG_Data>> GetItems_IMG_History_Visit_Async()
        {
            historyvisitDatabase = new HistoryVisitDatabase();
            return await historyvisitDatabase.GetItems_IMG_History_Visit_Async();
        }

    }
}
