/*
 * Sends JSON requests to the back end and unwraps its response envelope. It also holds helpers
 * that encrypt text with a fixed key and turn login status codes into Vietnamese messages. Both
 * CallApi forms open a new HttpClient per call and send the given header under the Basic scheme
 * along with a JSON Accept header. They issue a GET when method is "GET" and otherwise POST the
 * json text, then deserialize the body into Result_ApiReposive. CallApi yields string items and
 * CallApi_T yields items of T.
 */
using HealthCare.Data;
using HealthCare.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Text;
using System.Net.Http.Headers;
using System.Net.Http;
using Microsoft.Maui.Storage;
using System.Threading.Tasks;
namespace HealthCare.Services
{
    public class MainFunction<T>
    {
        public static async Task<Result_ApiReposive<string>> CallApi(string link, string method, string header, string json )
        {
            Result_ApiReposive< string> rstem = new Result_ApiReposive<string>();
            try
            {
                //1.Khai báo Http
                using (HttpClient client = new HttpClient())
                {
                    //2.Khai báo tham số
                    client.DefaultRequestHeaders.Accept.Clear();
                    // The header argument becomes the credential part after the Basic scheme name.
                    client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Basic", header);
                    client.DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
                    //3.Gọi API theo kiểu truyền Get hay Post có Jobject
                    if (method == "GET")
                    {
                        //4.Nhận kết quả trả về
                        var myContent = await client.GetStringAsync(link);
                        // If the body deserializes to null, that null is returned; callers such as
                        // the package-sale service check for it.
                        rstem = JsonConvert.DeserializeObject<Result_ApiReposive<string>>(myContent);
                    }
                    else
                    {
                        StringContent stringContent = new StringContent(json, Encoding.UTF8, "application/json");
                        using (var response = client.PostAsync(link, stringContent))
                        {
                            string apiResponse = await response.Result.Content.ReadAsStringAsync();
                            rstem = JsonConvert.DeserializeObject<Result_ApiReposive<string>>(apiResponse);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception here, such as a network failure, a non-success status on GET or
                // bad JSON, ends with its message and code 404, whatever the real status was.
                rstem.Message = ex.Message;
                rstem.Code = 404;
            }
            return rstem;
        }
    
        public static async Task<Result_ApiReposive<T>> CallApi_T(string link, string method, string header, string json)
        {
            Result_ApiReposive<T> rstem = new Result_ApiReposive<T>();
            try
            {
                //1.Khai báo Http
                using (HttpClient client = new HttpClient())
                {
                    //2.Khai báo tham số
                    client.DefaultRequestHeaders.Accept.Clear();
                    client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Basic", header);
                    client.DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
                    //3.Gọi API theo kiểu truyền Get hay Post có Jobject
                    if (method == "GET")
                    {
                        //4.Nhận kết quả trả về
                        var myContent = await client.GetStringAsync(link);
                        // Returning here acts the same as assigning and falling through, and
                        // exceptions still reach the catch below.
                        return JsonConvert.DeserializeObject<Result_ApiReposive<T>>(myContent);
                    }
                    else
                    {
                        StringContent stringContent = new StringContent(json, Encoding.UTF8, "application/json");
                        using (var response = client.PostAsync(link, stringContent))
                        {
                            string apiResponse = await response.Result.Content.ReadAsStringAsync();
                            rstem = JsonConvert.DeserializeObject<Result_ApiReposive<T>>(apiResponse);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                rstem.Message = ex.Message;
                rstem.Code = 404;
            }
            return rstem;
        }
    }
    /// <summary>
    /// Envelope shared by the API calls. Code and Message may also be filled in locally on failure,
    /// and Data holds the payload list, which can be null.
    /// </summary>
    public class Result_ApiReposive<T>
    {
        public int Code { get; set; }
        public string Message { get; set; }
        public string Status { get; set; }
        public List<T> Data { get; set; }
    }
    public class MainFunction
    {
        public static string Encrypt(string plainText)
        {
            // Uses the key-only ECB overload, so Decrypt reverses only text produced by Encrypt.
            // Decrypt returns null on a cipher failure and throws on text that is not Base64.
            return EncryptProvider.AESEncrypt(plainText, "YOUR_32_CHARACTER_AES_KEY_HERE__");
        }
        public static string Decrypt(string plainText)
        {
            string s = EncryptProvider.AESDecrypt(plainText, "YOUR_32_CHARACTER_AES_KEY_HERE__");
            return s;
        }
        /// <summary>
        /// Maps a login status to a message: "2" is a locked account, "3" is unverified, "4" is not
        /// registered and "5" means the OTP was not sent, plus several named statuses. Anything
        /// else, null included, falls to a generic error text ending in a colon.
        /// </summary>
        internal static string SetMsgLogin(string message)
        {
            string newmsg="";
            switch (message)
            {
                case "2":
                    newmsg = "Tài khoản đã bị khóa vui lòng liên hệ Phòng Khám để được giải quyết !";
                    break;
                case "3":
                    newmsg = "Tài khoản chưa được xác thực, Vui lòng vào đăng ký lại và xác thực tài khoản ! ";
                    break;
                case "4":
                    newmsg = "Tài khoản chưa được đăng ký ! ";
                    break;
                case "5":
                    newmsg = "Không gửi được mã OTP ";
                    break;
                case "NotFound":
                    newmsg = "Tài khoản không tồn tại, Vui lòng kiểm tra lại thông tin ! ";
                    break;
                case "Over":
                    newmsg = "Tài khoản đã đăng nhập sai quá 5 lần trong ngày ! Vui lòng gọi Hotline để được hỗ trợ hoặc Đăng nhập lại vào hôm sau ";
                    break;
                case "Success":
                    newmsg = "Thành công";
                    break;
                case "PasswordFail":
                    newmsg = "Mật khẩu đăng nhập không chính xác ! ";
                    break;
                default:
                    newmsg = "Có lỗi xảy ra trong quá trình xử lý :";
                    break;
            }
            return newmsg;
        }
    }
}
