/*
 * Handles the patient account flow: login, OTP send, resend and confirm, registration, activation
 * and patient lookups, plus reads of the login, visit history and user-project rows kept in
 * LoginDatabase. Every remote call follows the same path. APIGetWay.GetURL gives a base URL and
 * headers for a system code ("ADM", or "OPD" for BMI), and the endpoint path is appended to that
 * URL. The full URL and a JSON body are then wrapped in an APIObject and POSTed to UrlApps.UrlAPI
 * through MainFunction<string>.CallApi. Each Data entry of the response is a JSON string that each
 * method deserializes into its own type.
 */
using HealthCare.Data;
using HealthCare.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Net.Http.Headers;
using System.Threading.Tasks;
using static HealthCare.Services.Login.LoginService;

namespace HealthCare.Services.Login
{
    public class LoginService
    {
        /// <summary>
        /// Gateway and database handles. Each method that uses one creates a fresh instance first,
        /// so neither field holds anything that one call relies on from another.
        /// </summary>
        APIGetWay aPIGetWay;
        LoginDatabase loginDatabase;

        public LoginService()
        {
        }
        /// <summary>
        /// Returns the stored login row, which SaveItem_Login_Async writes after a 200 or 203
        /// login. EventLogin falls back to this row when its arguments are null or empty.
        /// </summary>
        public async Task<Info_Login_Data> GetInfo_Login_Async()
        {
            loginDatabase = new LoginDatabase();
            return await loginDatabase.GetItems_Login_Info_Async();
        }
        /// <summary>
        /// Returns the stored visit-history rows, which EventLogin replaces whenever the server
        /// sends visits.
        /// </summary>
        public async Task<List<History_Visit_Data>> GetData_Info_Login_Async()
        {
            loginDatabase = new LoginDatabase();
            return await loginDatabase.GetDatas_History_Visit_Async();
        }
        /// <summary>
        /// Passes straight to LoginDatabase, which decides which visit-history row counts as last.
        /// </summary>
        public async Task<History_Visit_Data> GetLast_Item_History_Visit_Async()
        {
            loginDatabase = new LoginDatabase();
            return await loginDatabase.GetLast_Item_History_Visit_Async();
        }
        /// <summary>
        /// Control returns to the caller before the row is removed, so a read made right after this
        /// call may still see the old login.
        /// </summary>
        public void Delete_Info_Login()
        {
            loginDatabase = new LoginDatabase();
            _ = Task.Run(async () =>
            {
                await loginDatabase.Delete_Login_Info();
            });
        }
        /// <summary>
        /// Logs in with the given credentials, or with the stored ones for any argument that is
        /// null or empty. On success it copies the server's visit history, API rows and
        /// user-project data into the local database. The returned codes are 0 for a 200 response
        /// with data, 203 for a non-authoritative account, and 1 for every other response. Any
        /// exception also gives code 1, with the exception message as the text.
        /// </summary>
        public async Task<Result_Mess> EventLogin(string username, string password)
        {
            loginDatabase = new LoginDatabase();
            aPIGetWay = new APIGetWay();
            LoginInfo loginInfo = new LoginInfo();
            Result_Mess result_mess = new Result_Mess();

            // The stored row is read even when both arguments are set. For example, username "abc"
            // with an empty password sends "abc" together with the stored password.
            Info_Login_Data data_login = await GetInfo_Login_Async();
            loginInfo.username = !string.IsNullOrEmpty(username) ? username : data_login.UserName;
            loginInfo.password = !string.IsNullOrEmpty(password) ? password : data_login.Password;
            // The device platform name, such as Android or iOS, is sent in the devices field.
            loginInfo.devices = Microsoft.Maui.Devices.DeviceInfo.Current.Platform.ToString();
            var json = JsonConvert.SerializeObject(loginInfo);

            try
            {
                // The gateway result supplies the base URL used for the endpoint and the headers
                // sent with the POST.
                GetWayResult getWay = await aPIGetWay.GetURL("ADM", "");
                string j_api = getWay.url + "Patients_Info/EventLoginMB";
                // The endpoint travels inside the payload, not the request URL: the POST goes to
                // UrlApps.UrlAPI with this wrapper as its body.
                var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = json });

                using (var client = new System.Net.Http.HttpClient())
                {
                    Result_ApiReposive<string> data = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
                    // Only a 200 with at least one Data entry counts as success. A 200 whose Data
                    // is null or empty falls through to the final else branch.
                    if (data.Code == 200 && data.Data?.Count > 0)
                    {
                        // The first Data entry holds the whole login payload as a single JSON
                        // string.
                        ResultLogin item = JsonConvert.DeserializeObject<ResultLogin>(data.Data[0]);
                        // The local visit history is cleared and rewritten only when the server
                        // sends visits. A null or empty list leaves the previous rows in place.
                        if(item.HistoryVisit != null && item.HistoryVisit.Count > 0)
                        {
                            await loginDatabase.Delete_History_Visit();
                            foreach (var itemV in item.HistoryVisit)
                            {
                                await loginDatabase.SaveItem_History_Visit_Async(itemV);
                            }
                        }
                        
                        // Only the first List_ApiInfo entry is read. Its List_Detail rows replace
                        // the stored API rows, and its user fields become the user-project row.
                        if (item.List_ApiInfo.Count > 0)
                        {
                            // The stored API rows are cleared before the null check below, so a
                            // null List_Detail leaves that table empty.
                            await loginDatabase.Delete_Api_Async();
                            if (item.List_ApiInfo[0].List_Detail != null)
                            {
                                foreach (var apiInfo in item.List_ApiInfo[0].List_Detail)
                                {
                                    // Each local API row keeps only DatabaseInfo and SystemCode
                                    // from the server entry.
                                    Api_Info_Data i = new Api_Info_Data
                                    {
                                        DatabaseInfo = apiInfo.DatabaseInfo,
                                        SystemCode = apiInfo.SystemCode
                                    };
                                    await loginDatabase.SaveItem_Api_Async(i);
                                }
                               
                            }
                            item.List_ApiInfo[0].List_Detail = null;
                            User_Project_Data user = new User_Project_Data
                            {
                                UserName = item.List_ApiInfo[0].UserName,
                                UserId = item.List_ApiInfo[0].UserId,
                                ProjectCode = item.List_ApiInfo[0].ProjectCode
                            };
                            await loginDatabase.SaveItem_User_Project_Async(user);
                        }
                        // Credentials are saved only after the server data is stored. The saved
                        // pair is the pair actually sent, so a login with empty arguments saves
                        // the stored pair again.
                        await loginDatabase.SaveItem_Login_Async(loginInfo.username, loginInfo.password);
                        result_mess.Code = 0;
                        result_mess.Mess = "Success";
                    }
                    else if (data.Code == 203)
                    {
                        // On 203 the payload's AccountInfo, not List_ApiInfo, supplies the
                        // user-project row, with its numeric ID stored as text. Visit history, API
                        // rows and the other branches' data are left untouched.
                        ResultLogin itemInfo = JsonConvert.DeserializeObject<ResultLogin>(data.Data[0]);
                        
                        User_Project_Data user = new User_Project_Data
                        {
                            UserName = itemInfo.AccountInfo.UserName,
                            UserId = itemInfo.AccountInfo.ID.ToString(),
                            ProjectCode = itemInfo.AccountInfo.ProjectCode
                        };
                        await loginDatabase.SaveItem_User_Project_Async(user);
                        await loginDatabase.SaveItem_Login_Async(loginInfo.username, loginInfo.password);
                        // Returning 203 itself lets callers tell this case apart from success (0)
                        // and failure (1).
                        result_mess.Code = data.Code;
                        result_mess.Mess = "NonAuthoritative";
                    }
                    else
                    {
                        // The server message goes through MainFunction.SetMsgLogin to produce the
                        // returned text.
                        string rs = MainFunction.SetMsgLogin(data.Message);
                        result_mess.Code = 1;
                        result_mess.Mess = rs;
                    }

                    return result_mess;
                }
            }
            catch (Exception ex)
            {
                // An exception from the gateway, the call or deserialization ends up here. Local
                // rows written before the exception are kept.
                result_mess.Code = 1;
                result_mess.Mess = ex.Message;

                return result_mess;
            }
        }
        /// <summary>
        /// Requests an OTP for phone number sdt, which is sent as the username field of a
        /// guiotp_quenpass body. A 200 with data gives code 0 and the patient ID taken from the
        /// first Data entry. Any other response gives code 1, and both paths return the server
        /// message. There is no try/catch, so gateway or call exceptions reach the caller.
        /// </summary>
        public async Task<Result_Mess_SendOTP> Event_SendOTP(string sdt)
        {
            Result_Mess_SendOTP result_mess = new Result_Mess_SendOTP();
            aPIGetWay = new APIGetWay();
            GetWayResult getWay = await aPIGetWay.GetURL("ADM", "");
            var data = JsonConvert.SerializeObject(new guiotp_quenpass { username = sdt });
            string j_api = getWay.url + "Patients_Info/EventSendOTPMB";
            var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = data });
            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
            if (result.Code == 200)
            {
                if (result.Data?.Count > 0)
                {
                    ADM_Patients_Info item = JsonConvert.DeserializeObject<ADM_Patients_Info>(result.Data[0]);
                    result_mess.Code = 0;
                    result_mess.Mess = result.Message;
                    result_mess.ID = item.ID;
                }
                else
                {
                    result_mess.Code = 1;
                    result_mess.Mess = result.Message;
                }
            }
            else
            {
                result_mess.Code = 1;
                result_mess.Mess = result.Message;
            }
            return result_mess;
        }
        /// <summary>
        /// Body shape for the send-OTP call. It serializes to an object with a single username
        /// property.
        /// </summary>
        private class guiotp_quenpass
        {
            public string username { get; set; }
        }
        /// <summary>
        /// Resends an OTP for the patient id passed in the query string, with an empty JSON body. A
        /// 200 with data gives code 0 and a fixed message followed by the patient's phone. Any
        /// other response gives code 1 and a fixed not-found message. If the entry deserializes to
        /// null, result_mess keeps its default values.
        /// </summary>
        public async Task<Result_Mess_SendOTP> Event_ReSendOTP(string id)
        {
            Result_Mess_SendOTP result_mess = new Result_Mess_SendOTP();
            aPIGetWay = new APIGetWay();
            GetWayResult getWay = await aPIGetWay.GetURL("ADM", "");
            string j_api = getWay.url + "Patients_Info/ReSendOTPMB?id=" + id;
            var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = "" });
            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
            if (result.Code == 200)
            {
                if (result.Data?.Count > 0)
                {
                    ADM_Patients_Info item = JsonConvert.DeserializeObject<ADM_Patients_Info>(result.Data[0]);
                    if(item != null)
                    {
                        result_mess.Code = 0;
                        result_mess.Mess = "Đã gửi OTP thành công với số điện thoại :" + item.Phone;
                    }
                }
                else
                {
                    result_mess.Code = 1;
                    result_mess.Mess = "Không tìm thấy dữ liệu phù hợp trên hệ thống !";
                }
            }
            else
            {
                result_mess.Code = 1;
                result_mess.Mess = "Không tìm thấy dữ liệu phù hợp trên hệ thống !";
            }
            return result_mess;
        }
        /// <summary>
        /// Follows the same flow as Event_ReSendOTP but calls ReSendNewOTPMB. On success the text
        /// is the server's own message, a space, then the phone number.
        /// </summary>
        public async Task<Result_Mess_SendOTP> Event_ReSendNewOTP(string id)
        {
            Result_Mess_SendOTP result_mess = new Result_Mess_SendOTP();
            aPIGetWay = new APIGetWay();
            GetWayResult getWay = await aPIGetWay.GetURL("ADM", "");
            // The id is added to the query string without encoding, so it must already be
            // URL-safe.
            string j_api = getWay.url + "Patients_Info/ReSendNewOTPMB?id=" + id;
            var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = "" });
            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
            if (result.Code == 200)
            {
                if (result.Data?.Count > 0)
                {
                    ADM_Patients_Info item = JsonConvert.DeserializeObject<ADM_Patients_Info>(result.Data[0]);
                    if (item != null)
                    {
                        result_mess.Code = 0;
                        result_mess.Mess = result.Message + " " + item.Phone;
                    }
                }
                else
                {
                    result_mess.Code = 1;
                    result_mess.Mess = "Không tìm thấy dữ liệu phù hợp trên hệ thống !";
                }
            }
            else
            {
                result_mess.Code = 1;
                result_mess.Mess = "Không tìm thấy dữ liệu phù hợp trên hệ thống !";
            }
            return result_mess;
        }
        /// <summary>
        /// Sends a registration JSON built by the caller. The server message "HaveExit" gives code
        /// 1 with a fixed already-exists text. Any other 200 with data gives code 0 and the first
        /// patient's ID. Every other response gives code 1. An exception returns null instead of a
        /// result object, so callers must check for null.
        /// </summary>
        public async Task<Result_Mess_Register> Event_Register(string json)
        {
            try
            {
                aPIGetWay = new APIGetWay();
                Result_Mess_Register result_Mess = new Result_Mess_Register();
                GetWayResult getWay = await aPIGetWay.GetURL("ADM", "");
                string j_api = getWay.url + "Patients_Info/EventRegisterMB";
                var param_api = JsonConvert.SerializeObject(new APIObject { url = j_api, json = json });
                Result_ApiReposive<string> data = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param_api);
                if (data.Code == 200)
                {
                    if (data.Data?.Count > 0)
                    {
                        // The "HaveExit" check runs only when Data is non-empty. A "HaveExit"
                        // message with empty Data falls to the not-found branch.
                        if(data.Message == "HaveExit")
                        {
                            result_Mess.Code = 1;
                            result_Mess.Mess = "Thông tin đã tồn tại !";
                            return result_Mess;
                        }
                        // Here the first Data entry is a JSON array of patients, not the single
                        // object that the OTP calls receive.
                        List<ADM_Patients_Info> item = JsonConvert.DeserializeObject<List<ADM_Patients_Info>>(data.Data[0]);
                        result_Mess.Code = 0;
                        result_Mess.Mess = "Đã gửi mã OTP tới số điện thoại ";
                        result_Mess.ID = item[0].ID;
                        return result_Mess;
                    }
                    else
                    {
                        result_Mess.Code = 1;
                        result_Mess.Mess = "Không tìm thấy dữ liệu phù hợp trên hệ thống !";
                        return result_Mess;
                    }
                }
                else
                {
                    result_Mess.Code = 1;
                    result_Mess.Mess = "Không tìm thấy dữ liệu phù hợp trên hệ thống !";
                    return result_Mess;
                }
            }
            catch (Exception)
            {
                return null;
            }
        }
        /// <summary>
        /// Confirms otp for patient id; both values go unencoded into the query string. Code 0 with
        /// "Success" comes only from a 200 with at least one Data entry. Every other outcome gives
        /// code 1 with one fixed text.
        /// </summary>
        public async Task<Result_Mess_Register> Event_ConfirmOTP(string id, string otp)
        {
            aPIGetWay = new APIGetWay();
            Result_Mess_Register result_Mess_Register = new Result_Mess_Register();
            GetWayResult getWay = await aPIGetWay.GetURL("ADM", "");
            string j_api = getWay.url + "Patients_Info/ConfirmOTPMB?id=" + id + "&otp=" + otp;
            var param_api = JsonConvert.SerializeObject(new APIObject { url = j_api, json = "" });

            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param_api);
            if (result.Code == 200)
            {
                if (result.Data?.Count > 0)
                {
                    result_Mess_Register.Code = 0;
                    result_Mess_Register.Mess = "Success";
                }
                else
                {
                    result_Mess_Register.Code = 1;
                    result_Mess_Register.Mess = "Thông tin đã tồn tại !";
                }
            }
            else
            {
                result_Mess_Register.Code = 1;
                result_Mess_Register.Mess = "Thông tin đã tồn tại !";
            }
            return result_Mess_Register;
        }
        /// <summary>
        /// Sends username and password as a Patients_Info body to Event_ActiveMB. A 200 with data
        /// gives code 0 with the server message. Any other response gives code 1 with a fixed
        /// not-found text.
        /// </summary>
        public async Task<Result_Mess_SendOTP> Event_Active(string username, string password)
        {
            Result_Mess_SendOTP result_mess = new Result_Mess_SendOTP();
            aPIGetWay = new APIGetWay();
            GetWayResult getWay = await aPIGetWay.GetURL("ADM", "");
            loginDatabase = new LoginDatabase();
            await loginDatabase.GetItems_User_Project_Async();
            Patients_Info pati = new Patients_Info
            {
                UserName = username,
                PassWord = password
            };
            string json = JsonConvert.SerializeObject(pati);
            string j_api = getWay.url + "Patients_Info/Event_ActiveMB";
            var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = json });
            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
            if (result.Code == 200)
            {
                if (result.Data?.Count > 0)
                {
                    ADM_Patients_Info item = JsonConvert.DeserializeObject<ADM_Patients_Info>(result.Data[0]);
                    if (result.Data != null)
                    {
                        result_mess.Code = 0;
                        result_mess.Mess = result.Message;
                    }
                }
                else
                {
                    result_mess.Code = 1;
                    result_mess.Mess = "Không tìm thấy dữ liệu phù hợp trên hệ thống !";
                }
            }
            else
            {
                result_mess.Code = 1;
                result_mess.Mess = "Không tìm thấy dữ liệu phù hợp trên hệ thống !";
            }
            return result_mess;
        }
        /// <summary>
        /// Request shape with UserName, Password and confirm_password. Newtonsoft writes
        /// confirm_password under that exact snake_case name.
        /// </summary>
        public class Object_QuenPass
        {
            public string UserName { get; set; }
            public string Password { get; set; }
            public string confirm_password { get; set; }
        }
        /// <summary>
        /// Looks up a patient by sdt through CheckPatientInfoMB. It returns the server message
        /// whenever Data is non-null, even if Data is empty, and returns null when Data is null.
        /// The local aPIGetWay hides the field, which stays unchanged.
        /// </summary>
        public async Task<string> Check_Partient_Info(string sdt)
        {
            APIGetWay aPIGetWay = new APIGetWay();
            GetWayResult getWay = await aPIGetWay.GetURL("ADM", "");
            string j_api = getWay.url + "Patients_Info/CheckPatientInfoMB?key=" + sdt;
            var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = "" });
            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
            if (result.Data != null )
            {
                return result.Message;
            }
            else
            {
                return null;
            }
        }
        /// <summary>
        /// Asks the OPD system for the BMI category of bmivalue, which defaults to "0". It returns
        /// the Name from the first entry, or null when Data is null or empty. The value is sent as
        /// text, so the caller's formatting, decimal separator included, reaches the server
        /// unchanged.
        /// </summary>
        public async Task<string> GetBmiInfoByValue(string bmivalue = "0")
        {
            APIGetWay aPIGetWay = new APIGetWay();
            GetWayResult getWay = await aPIGetWay.GetURL("OPD", "");
            string j_api = getWay.url + "Patients_Visit/GetBmiInfoByValue?bmivalue=" + bmivalue;
            var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = "" });
            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
            if (result.Data != null && result.Data.Count > 0)
            {
                var obj = JsonConvert.DeserializeObject<BmiInfoByValue>(result.Data[0]);
                return obj.Name;
            }
            else
            {
                return null;
            }
        }
        /// <summary>
        /// Makes the same CheckPatientInfoMB call as Check_Partient_Info. It returns the raw JSON
        /// of the first Data entry instead of the message, and null when Data is null or empty.
        /// </summary>
        public async Task<string> Get_Partient_Info_With_Phone(string sdt)
        {
            APIGetWay aPIGetWay = new APIGetWay();
            GetWayResult getWay = await aPIGetWay.GetURL("ADM", "");
            string j_api = getWay.url + "Patients_Info/CheckPatientInfoMB?key=" + sdt;
            var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = "" });
            Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
            if (result.Data != null && result.Data.Count > 0)
            {
                return result.Data[0];
            }
            else
            {
                return null;
            }
        }
        /// <summary>
        /// Reads every stored user-project row, including the ones EventLogin writes.
        /// </summary>
        public async Task<List<User_Project_Data>> Get_List_Data_User_Project()
        {
            loginDatabase = new LoginDatabase();
            return await loginDatabase.GetItems_User_Project_Async();
        }
    }
}
