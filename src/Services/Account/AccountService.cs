/*
 * Wraps account-related server calls for the signed-in patient. Each method asks APIGetWay for a
 * module's base URL and header ("ADM" or "OPD"). It appends a route and query, wraps the URL and
 * an optional JSON body in an APIObject, serializes it, and POSTs it with the header to
 * UrlApps.UrlAPI through MainFunction.CallApi. Methods that act on the current user first read the
 * stored User_Project_Data list from LoginDatabase and use the first entry's UserId. Results come
 * back as raw JSON strings, a deserialized first item, or a Vietnamese message for display.
 */
using HealthCare.Data;
using HealthCare.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Security.Cryptography;
using System.Threading.Tasks;
using System.Web;

namespace HealthCare.Services.Account
{
    public class AccountService
    {
        /// <summary>
        /// Created with the service. Some methods replace it with a fresh instance before reading,
        /// and the update methods use it as it is.
        /// </summary>
        LoginDatabase loginDatabase = new LoginDatabase();

        public AccountService()
        {
        }

        // Get Data User
        public async Task<ADM_Patients_Info> GetData_PatientInfo()
        {
            loginDatabase = new LoginDatabase();
            // data_user[0] needs at least one stored row. An empty list throws
            // ArgumentOutOfRangeException.
            List<User_Project_Data> data_user = await loginDatabase.GetItems_User_Project_Async();

            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("ADM", "");
            string url = result_get_way.url + "Patients_Info/GetByIdMB?key=" + data_user[0].UserId;

            APIObject obj = new APIObject() { url = url, json = "" };
            string json = JsonConvert.SerializeObject(obj);

            // result.Data is a list of JSON strings, and only the first is deserialized. Null or
            // empty data returns null.
            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json);
            if (result.Data != null && result.Data.Count > 0)
            {
                return JsonConvert.DeserializeObject<ADM_Patients_Info>(result.Data[0]);
            }
            return null;
        }

        // Get Data_Patient Info_By IdPatient
        public async Task<Patient_Info_ById> GetData_PatientInfo_IdPatient_Client(string id)
        {
            // Looks up by the caller's id on the OPD module rather than by the stored user.
            loginDatabase = new LoginDatabase();

            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("OPD", "");
            string url = result_get_way.url + "Patients_Info/Get_Patient_Info_ById?key=" + id;

            APIObject obj = new APIObject() { url = url, json = "" };
            string json = JsonConvert.SerializeObject(obj);

            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json);
            if (result.Data != null && result.Data.Count > 0)
            {
                return JsonConvert.DeserializeObject<Patient_Info_ById>(result.Data[0]);
            }
            return null;
        }

        // Get Data List  Medical_Info
        public async Task<List<string>> GetData_ListMedical_Info(string patient_code)
        {
            loginDatabase = new LoginDatabase();

            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("OPD", "");
            string url = result_get_way.url + "Medical_Card_Info/GetMedicalCardInfoByPatientCode?patientcode=" + patient_code;

            APIObject obj = new APIObject() { url = url, json = "" };
            string json = JsonConvert.SerializeObject(obj);

            var result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json);

            // Passes the raw list through, empty included. Null is returned only when the result
            // or its Data is null.
            if (result != null && result.Data != null)
            {
                return result.Data;
            }
            return null;
        }

        // update Avatar
        public async Task<string> UpdatePatientAvatar(string base64_img)
        {
            // Reads through the field created with the service and throws if no user row is
            // stored.
            List<User_Project_Data> data_user = await loginDatabase.GetItems_User_Project_Async();

            Data_Update_Avatar data_update_Avatar = new Data_Update_Avatar();
            data_update_Avatar.id = data_user[0].UserId;
            // For input "AAAA" the stored value becomes "data:image/webp;base64,AAAA".
            data_update_Avatar.Avatar = "data:image/webp;base64," + base64_img;

            string json = JsonConvert.SerializeObject(data_update_Avatar);

            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("ADM", "");
            string url = result_get_way.url + "Patients_Info/UpdateAvatarMB";

            // The avatar JSON goes into the envelope as a string, so it is serialized twice in
            // total.
            APIObject obj = new APIObject() { url = url, json = json };
            string json_main = JsonConvert.SerializeObject(obj);


            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json_main);

            // A null result is reported as a connection failure and code 200 as success. Any other
            // code appends the server's message.
            if (result == null)
            {
                return "Có lỗi xảy ra trong quá trình xử lý : Kết nối API thất bại!!!";
            }
            if (result.Code == 200)
            {
                return "Đã cập nhật Avatar thành công.";
            }
            else
            {
                return "Có lỗi xảy ra trong quá trình xử lý : " + result.Message;
            }



        }

        // update Password
        public async Task<string> UpdatePatientPassword(string password, string passwordold)
        {
            List<User_Project_Data> data_user = await loginDatabase.GetItems_User_Project_Async();

            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult get_way_result = await apiGetWay.GetURL("ADM", "");
            // Each value is escaped, and a null becomes an empty string. For example, a password
            // "a&b" is sent as "a%26b", so it cannot split the query.
            string url = get_way_result.url + "Patients_Info/UpdatePatientPasswordMB" + "?id=" + Uri.EscapeDataString(data_user[0].UserId ?? "") + "&password=" + Uri.EscapeDataString(password ?? "") + "&passwordold=" + Uri.EscapeDataString(passwordold ?? "");

            APIObject obj = new APIObject { url = url, json = "" };
            string jsonString = JsonConvert.SerializeObject(obj);

            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", get_way_result.header, jsonString);
            // Code 200 with at least one data item counts as changed. Code 200 with empty data
            // returns the server's message as it is, and 204 means no matching record.
            if (result.Code == 200)
            {
                if (result.Data.Count > 0)
                {
                    return "Đổi mật khẩu thành công";
                }
                else
                {
                    return result.Message;
                }
            }
            else if (result.Code == 204)
            {
                return "Không có dữ liệu trong hệ thống";
            }
            else
            {
                return "Có lỗi xảy ra " + result.Message;
            }
        }

        //Update Patient INfo
        public async Task<string> UpdatePatient_Info(Data_Update_Patient_Info data)
        {
            // The catch has no filter, so any exception becomes a fixed message and the method
            // always returns a string. This includes an empty user list or a failed call.
            try
            {
                List<User_Project_Data> data_user = await loginDatabase.GetItems_User_Project_Async();
                // Overwrites whatever id the caller set on the passed object with the stored
                // user's id.
                data.id = data_user[0].UserId;

                string json = JsonConvert.SerializeObject(data);

                APIGetWay apiGetWay = new APIGetWay();
                GetWayResult result_get_way = await apiGetWay.GetURL("ADM", "");
                string url = result_get_way.url + "Patients_Info/Update_Info_PatientsMB";
                APIObject obj = new APIObject() { url = url, json = json };
                string json_main = JsonConvert.SerializeObject(obj);


                Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json_main);

                if (result == null)
                {
                    return "Có lỗi xảy ra trong quá trình xử lý : Kết nối API thất bại!!!";
                }
                if (result.Code == 200)
                {
                    return "Đã cập nhật Thành công";
                }
                else
                {
                    return "Có lỗi xảy ra trong quá trình xử lý : " + result.Message;
                }
            }
            catch
            {
                return "Có lỗi xảy ra trong quá trình xử lý : Cập nhật thông tin bệnh nhân";
            }
        }

        // Get_Dropdown_Family_Relationships_Type
        public async Task<List<string>> Get_Dropdown_Family_Relationships_Type()
        {


            loginDatabase = new LoginDatabase();
            List<User_Project_Data> data_user = await loginDatabase.GetItems_User_Project_Async();

            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("ADM", "");
            string url = result_get_way.url + "Family_Relationships_Type/Get_Dropdown_Family_Relationships_Type";

            APIObject obj = new APIObject() { url = url, json = "" };
            string json = JsonConvert.SerializeObject(obj);

            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json);


            // An empty list is returned as it is; only null Data gives null.
            if (result.Data != null)
            {
                return result.Data;
            }
            return null;
        }

        // Put Relationship
        public async Task<string> Put_Relationship(string json)
        {
            // The caller supplies the JSON body ready made, and it is forwarded inside the
            // envelope unchanged.
            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("ADM", "");
            string url = result_get_way.url + "Family_Relationships/PutFamily_RelationshipsMB";

            APIObject obj = new APIObject() { url = url, json = json };
            string json_main = JsonConvert.SerializeObject(obj);

            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json_main);

            if (result != null)
            {
                // Success is judged only by Message being exactly "Success", not by Code. A null
                // result returns null, which callers can tell apart from "Thất bại".
                if (result.Message == "Success")
                {
                    return "Thành công";
                }
                else
                {
                    return "Thất bại";
                }
            }
            return null;
        }

        // Delete Relationship
        public async Task<string> Delete_Relationship(int id, string user)
        {
            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("ADM", "");
            // Removal is a POST with the id and the removing user in the query and an empty body.
            string url = result_get_way.url + "Family_Relationships/Family_RelationshipsRemoveMB?id=" + id.ToString() + "&removeUser=" + user;

            APIObject obj = new APIObject() { url = url, json = "" };
            string json = JsonConvert.SerializeObject(obj);

            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json);

            if (result != null)
            {
                if (result.Message == "Success")
                {
                    return "Thành công";
                }
                else
                {
                    return "Thất bại";
                }
            }
            return null;
        }

        public async Task<List<string>> Get_Data_Relationships(string IDPatient)
        {
            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result_get_way = await apiGetWay.GetURL("ADM", "");
            string url = result_get_way.url + "Family_Relationships/GetFamilyRelationshipByPatientId?patientID=" + IDPatient;

            APIObject obj = new APIObject() { url = url, json = "" };
            string json = JsonConvert.SerializeObject(obj);

            Result_ApiReposive<string> result = await MainFunction<List<string>>.CallApi(UrlApps.UrlAPI, "POST", result_get_way.header, json);

            // Null and empty data both give null, unlike Get_Dropdown_Family_Relationships_Type,
            // which passes an empty list through.
            if (result.Data != null && result.Data.Count > 0)
            {
                return result.Data;
            }
            return null;
        }
    }
}
