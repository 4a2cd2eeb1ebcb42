/*
 * Books, edits and cancels clinic appointments through a remote gateway, and keeps local copies of
 * bookings and family rows in BookDatabase. Every remote call follows the same path.
 * APIGetWay.GetURL with a service code gives a base url and header. The target url and a JSON body
 * are then wrapped in an object, serialized, and POSTed to UrlApps.UrlAPI through
 * MainFunction.CallApi, whose Data list holds JSON strings. Dang_ky_lich_kham chains two such
 * calls, and the second is built from the booking the first returns. Every other method that uses
 * bookDatabase assigns a new instance to it first.
 */
using HealthCare.Data;
using HealthCare.Models;
using HealthCare.Services.Account;
using Microsoft.Maui.ApplicationModel;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace HealthCare.Services.Book
{
    class BookService
    {
        // The text Dang_ky_lich_kham returns when a new booking is saved.
        internal const string Dat_Lich_Thanh_Cong = "Cảm ơn bạn đã đặt lịch hẹn tại phòng khám !";
        /// <summary>
        /// Both methods that read this field assign a new LoginDatabase to it before using it.
        /// </summary>
        private LoginDatabase loginDatabase = new LoginDatabase();
        private AccountService accountService = new AccountService();
        /// <summary>
        /// Dang_ky_lich_kham reads family rows through this field as it stands, while the other
        /// methods replace it before use.
        /// </summary>
        BookDatabase bookDatabase = new BookDatabase();
        public BookService()
        {

        }
       
        /// <summary>
        /// Returns a message string for the screen and never throws. The result is a success text,
        /// a server message, fixed error text from the catch, or an empty string when a failed call
        /// carries a Code other than 1 or 2. goikham_check picks the booking status.
        /// nguoithan_check attaches stored family rows. A non-empty history_booking_id makes the
        /// second call target that history row.
        /// </summary>
        public async Task<string> Dang_ky_lich_kham(Book_Info_Input data_input, bool goikham_check,   bool nguoithan_check ,string history_booking_id)
        {
            try
            {
                loginDatabase = new LoginDatabase();
                accountService = new AccountService();
                string rs = "";
                APIGetWay apiGetWay = new APIGetWay();
                System.Collections.Generic.List<User_Project_Data> data_user = await loginDatabase.GetItems_User_Project_Async();
                await loginDatabase.GetItems_History_Visit_Async();
                ADM_Patients_Info adM_Patients_Infor = await accountService.GetData_PatientInfo();

                // The caller's personal fields are overwritten with the stored patient profile, so
                // whatever the form held for them is not sent.
                data_input.info.FullName = adM_Patients_Infor.FullName;
                data_input.info.Address = adM_Patients_Infor.Address;
                data_input.info.Sex = adM_Patients_Infor.Sex;
                data_input.info.Phone = adM_Patients_Infor.Phone;
                // The birthday is parsed with the current culture and rewritten as dd/MM/yyyy with
                // zero padding; a date parsed as 7 March 1990 becomes "07/03/1990". An empty
                // profile birthday sends an empty string.
                if (!string.IsNullOrEmpty(adM_Patients_Infor.Birthday))
                {
                    DateTime tt = DateTime.Parse(adM_Patients_Infor.Birthday);
                    string x = tt.Day < 10 ? "0" + tt.Day : tt.Day.ToString();
                    string y = tt.Month < 10 ? "0" + tt.Month : tt.Month.ToString();
                    data_input.info.Birthday = x + "/" + y + "/" + tt.Year.ToString();

                }
                else
                {
                    data_input.info.Birthday = "";
                }
                data_input.info.OPD_PatientID = adM_Patients_Infor.IdPatitentsClient;
                // With nguoithan_check set, data_input.list is replaced by the rows built here, so
                // any list the caller set is discarded.
                if (nguoithan_check)
                {
                    var data_db = await bookDatabase.GetItems_Info_Family_Async();
                    List<Info_Nguoi_Than_Put> info_Nguoi_Thans = new List<Info_Nguoi_Than_Put>();
                    if (data_db != null && data_db.Count > 0)
                    {
                        foreach (var item in data_db)
                        {
                            // Only stored rows with an empty id are sent; rows that already carry
                            // an id are left out.
                            if (string.IsNullOrEmpty(item.id))
                            {
                                // Each row is tied to data_input.info.ID, given Status "1", and
                                // stamped with the first stored user's name and today's short date
                                // in the current culture.
                                info_Nguoi_Thans.Add(new Info_Nguoi_Than_Put()
                                {
                                    Booking_InfoID = data_input.info.ID,
                                    Booking_Info = null,
                                    FullName = item.fullName,
                                    Gender = item.gender,
                                    Birthday = item.birthday,
                                    Note = item.note,
                                    Status = "1",
                                    CreateUser = data_user[0].UserName,
                                    CreateDate = DateTime.Now.ToShortDateString(),
                                    EditedUser = data_user[0].UserName,
                                    EditedDate = DateTime.Now.ToShortDateString(),
                                });
                            }

                        }


                    }



                    // This runs even when no rows qualified, so an empty list is sent in place of
                    // the caller's list.
                    data_input.list = info_Nguoi_Thans;
                }

                GetWayResult g1 = await apiGetWay.GetURL("SHC", "");

                // The endpoint path goes onto the gateway base url; the request itself still goes
                // to UrlApps.UrlAPI, carrying this url inside the body.
                string api = g1.url  + "Booking_Info/PutListMB";
                // data_input is serialized first and stored as a string in json, then the wrapper
                // is serialized again, so the body carries the booking as an escaped JSON string.
                string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = JsonConvert.SerializeObject(data_input) });

                Result_ApiReposive<string> GET_Data_Book = await MainFunction<OPD_Patients_Info>.CallApi(UrlApps.UrlAPI, "POST", g1.header, Data_api);
                Booking_Info info = new Booking_Info();
                if (GET_Data_Book.Status == "Success")
                {
                    // The first Data entry is the saved booking. Its ID and User_BookingID, both
                    // assigned by the server, key the history record built next.
                    info = JsonConvert.DeserializeObject<Booking_Info>(GET_Data_Book.Data[0]);
                    Data_Input data_input1 = new Data_Input();
                    data_input1.Date = data_input.info.BookingTime;
                    data_input1.Patients_InfoID = info.User_BookingID.ToString();
                    data_input1.Client_ProjectCode = 1;
                    data_input1.Patients_Name = info.FullName;
                    data_input1.IDBookingClient = info.ID.ToString();
                    data_input1.Note = info.DescriptionHealth;
                    // Relative is true whenever Relatives has any value, whatever that value is.
                    data_input1.Relative = info.Relatives.HasValue;
                    // Type holds the name from VisitTypeID, so any type code other than "5" or "7"
                    // sends an empty string.
                    data_input1.Type = VisitTypeID(data_input.info.Type);
                    // goikham_check true gives status 2 with the fixed status text; false gives 1
                    // with an empty text.
                    data_input1.Booking_StatusID = goikham_check ? 2 : 1;
                    data_input1.Status = goikham_check ? "Đã Xác Nhận" : "";
                    // Setting ID makes the history call address an existing record. int.Parse
                    // throws on non-numeric text, and the outer catch turns that into the error
                    // text.
                    if(!string.IsNullOrEmpty(history_booking_id))
                    {
                        data_input1.ID =  int.Parse(history_booking_id) ;
                    }    
                        string json = JsonConvert.SerializeObject(data_input1);

                    // g1 is reused: the history record goes to the ADM service with that service's
                    // own url and header.
                    g1 = await apiGetWay.GetURL("ADM", "");
                    string api1 = g1.url  + "History_Booking/PutListMB";
                    string Data_api1 = JsonConvert.SerializeObject(new APIObject { url = api1, json = json });

                    Result_ApiReposive<string> GET_Data_Book1 = await MainFunction<History_Booking>.CallApi(UrlApps.UrlAPI, "POST", g1.header, Data_api1);
                    if (GET_Data_Book1.Status == "Success")
                    {
                       if(!string.IsNullOrEmpty(history_booking_id))
                        {
                            rs = "Thay đổi thông tin thành công , Cảm ơn bạn đã quan tâm ";

                        }
                        else
                        {
                            rs = Dat_Lich_Thanh_Cong;

                        }

                    }
                    else if (GET_Data_Book1.Code == 1)
                    {
                        rs = GET_Data_Book1.Message;
                    }
                    else if (GET_Data_Book1.Code == 2)
                    {
                        rs = GET_Data_Book1.Message;
                    }

                }
                else if (GET_Data_Book.Code == 1)
                {
                    rs = GET_Data_Book.Message;
                }
                else if (GET_Data_Book.Code == 2)
                {
                    rs = "Lỗi thực thi lấy dữ liệu";
                }

                return rs;
            }
            catch (Exception)
            {
                return "Lỗi thực thi lấy dữ liệu";
            }
        }
        /// <summary>
        /// Asks the SHC service to change a booking's status by id, sending no body. Code 200 with
        /// data returns the server message, and Code 200 with an empty list returns fixed not-found
        /// text. Every other code returns the server message unchanged, and exceptions give fixed
        /// error text. The local booking cache is not touched.
        /// </summary>
        public async Task<string> Huy_Lich_Kham(int id_book)
        {
            try
            {

                APIGetWay apiGetWay = new APIGetWay();

                GetWayResult g1 = await apiGetWay.GetURL("SHC", "");

                string api = g1.url + "Booking_Info/ChangeStatus_RemoveMB?Id=" + id_book.ToString();
                string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = (null) });

                Result_ApiReposive<string> GET_Data_Book = await MainFunction<Booking_Info>.CallApi(UrlApps.UrlAPI, "POST", g1.header, Data_api);
                if (GET_Data_Book.Code == 200)
                {
                    if (GET_Data_Book.Data.Count > 0)
                    {
                        return GET_Data_Book.Message;

                    }
                    else
                    {
                        return "Không tìm thấy dữ liệu phù hợp trên hệ thống !";
                    }

                }


                return GET_Data_Book.Message;
            }
            catch (Exception)
            {
                return "Lỗi thực thi lấy dữ liệu";
            }
        }
        /// <summary>
        /// Maps a visit type code to its display name. Only "5" and "7" are known; any other value,
        /// including null, returns an empty string.
        /// </summary>
        public string VisitTypeID(string ID)
        {
            string name = "";
            if(ID == "5")
            {
                name = "Gói Khám Khách Lẻ";
            }  else if (ID == "7")
            {
                name = "Khám Chuyên Khoa";
            }
            return name;
        }
        /// <summary>
        /// Downloads the booking history for the first stored user from SHC and saves each entry
        /// into the local booking table. Only the eight copied fields reach the database. Nothing
        /// is caught here, so gateway or parse errors reach the caller, and a null Data list saves
        /// nothing.
        /// </summary>
        public async Task Lay_Danh_Sach_Đat_Kham()
        {
            loginDatabase = new LoginDatabase();
            bookDatabase = new BookDatabase();
            System.Collections.Generic.List<User_Project_Data> data_user = await loginDatabase.GetItems_User_Project_Async();
            APIGetWay apiGetWay = new APIGetWay();

            GetWayResult g1 = await apiGetWay.GetURL("SHC", "");
          
            string api = g1.url + "Booking_Info/Get_History_BookingMB?key=" + data_user[0].UserId;
            string Data_api = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });

            Result_ApiReposive<string> GET_Data_Book = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", g1.header, Data_api);
            if (GET_Data_Book.Data != null)
            {
                foreach (var item in GET_Data_Book.Data)
                {
                   List_Data_Book_SHC list_Data_Book_SHCs = JsonConvert.DeserializeObject<List_Data_Book_SHC>(item);
                    List_Data_Book_SHC list_Data_Book_SHC_ = new List_Data_Book_SHC();
                    list_Data_Book_SHC_.ID = list_Data_Book_SHCs.ID;
                    list_Data_Book_SHC_.BookingTime = list_Data_Book_SHCs.BookingTime;
                    list_Data_Book_SHC_.FullName = list_Data_Book_SHCs.FullName;
                    list_Data_Book_SHC_.Relatives = list_Data_Book_SHCs.Relatives;
                    list_Data_Book_SHC_.CreateDate = list_Data_Book_SHCs.CreateDate;
                    list_Data_Book_SHC_.BookingStatus = list_Data_Book_SHCs.BookingStatus;
                    list_Data_Book_SHC_.DescriptionHealth = list_Data_Book_SHCs.DescriptionHealth;
                    list_Data_Book_SHC_.VisitName = list_Data_Book_SHCs.VisitName;

                    await bookDatabase.SaveItem_Book_Async(list_Data_Book_SHC_);
                }

            }

        }
        /// <summary>
        /// The wrappers from here on create a new BookDatabase and forward to it.
        /// </summary>
        public async Task<List<List_Data_Book_Table>> GetItems_Book_Async() 
        {
            bookDatabase = new BookDatabase();
            return await bookDatabase.GetItems_Book_Async();
        }
        /// <summary>
        /// Synchronous despite its name: Task.Run(...).Result blocks the calling thread until the
        /// search completes, and a failure surfaces as an AggregateException.
        /// </summary>
        public List<List_Data_Book_Table> SearchItems_Book_Async(string timkiem)
        {
            bookDatabase = new BookDatabase();
            return Task.Run(async () => await bookDatabase.SearchItem_Book_Async(timkiem)).Result;
        }
        public async Task<List_Data_Book_Table> GetItem_Book_Async(int id_book)
        {
            bookDatabase = new BookDatabase();
            return await bookDatabase.GetItem_Book_Async(id_book);
        }
        public async Task Delete_Book_Info()
        {
            bookDatabase = new BookDatabase();
            await bookDatabase.Delete_Book_Info();
        }
        /// <summary>
        /// Refreshes the local family rows for one booking from SHC, using the private call_api
        /// wrapper for the body. Exceptions are swallowed, so callers see no failure.
        /// </summary>
        public async Task Lay_Chi_Tiet_Đat_Kham(string id_book)
        {
            try
            {
                bookDatabase = new BookDatabase();
                APIGetWay apiGetWay = new APIGetWay();

                GetWayResult g1 = await apiGetWay.GetURL("SHC", "");
                string data = JsonConvert.SerializeObject(new call_api { url = g1.url + "Booking_Info_Relative/GetBy_IdBookingMB?key=" + id_book, json = "" });

                Result_ApiReposive<string> GET_Data_Book = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", g1.header, data);
                // Local family rows are cleared as soon as the call returns and before the
                // response is checked, so an empty response leaves the table empty.
                await Delete_Item_Info_Family();

                // Length > 2 skips a response whose first string is an empty JSON array, because
                // "[]" is two characters long.
                if (GET_Data_Book.Data != null && GET_Data_Book.Data.Count > 0 && GET_Data_Book.Data[0].Length > 2)
                {
                    foreach (var item in GET_Data_Book.Data)
                    {
                        // Each Data entry is itself a JSON array, and only its first element is
                        // copied into a new Info_Nguoi_Than row.
                        List<Info_Nguoi_Than_Put> data_book = JsonConvert.DeserializeObject<List<Info_Nguoi_Than_Put>>(item);
                        Info_Nguoi_Than infor1 = new Info_Nguoi_Than();
                        infor1.Id = data_book[0].ID;
                        infor1.fullName = data_book[0].FullName;
                        infor1.birthday = data_book[0].Birthday;
                        infor1.gender = data_book[0].Gender;
                        infor1.note = data_book[0].Note;
                        await bookDatabase.Save_Info_Family(infor1);
                    }

                    
                
                }   
            }
            catch (Exception)
            {
                
            }
        }
        public async Task<List<Booking_Info_Relative_Table>> Get_Info_Relative_Tables()
        {
            bookDatabase = new BookDatabase();
            return await bookDatabase.Get_Info_Relative_Tables();
        }
        public async Task Delete_Booking_Info_Relative()
        {
            bookDatabase = new BookDatabase();
            await bookDatabase.Delete_Booking_Info_Relative();
        }
        public async Task Save_Info_Family(Info_Nguoi_Than data)
        {
            bookDatabase = new BookDatabase();
            await bookDatabase.Save_Info_Family(data);

        }
        public async Task<List<Info_Nguoi_Than_Table>> Get_List_Data_Info_Family()
        {
            bookDatabase = new BookDatabase();
            return await bookDatabase.GetItems_Info_Family_Async();

        }
        /// <summary>
        /// Removes one row by its table id. Lay_Chi_Tiet_Đat_Kham calls the parameterless overload
        /// below before it saves fresh rows.
        /// </summary>
        public async Task Delete_Item_Info_Family(int id_table)
        {
            bookDatabase = new BookDatabase();
            await bookDatabase.Delete_Item_Info_Family(id_table);

        }
        public async Task Delete_Item_Info_Family()
        {
            bookDatabase = new BookDatabase();
            await bookDatabase.Delete_Item_Info_Family();

        }
        /// <summary>
        /// Looks up a package by code on the CRM service and returns the first Data entry
        /// deserialized. It returns null when the response is null or has no entries. Status and
        /// Code are not checked.
        /// </summary>
        public async Task< Data_Goi_Kham> GetPackageInfoByPackageCode(string ma_goi_kham )
        {
            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result = await apiGetWay.GetURL("CRM", "");
            string api = result.url + "Labor_Contract_Package/GetPackageInfoByPackageCode?packageCode=" + ma_goi_kham;
            string data = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });

            Result_ApiReposive<string> data_getway = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result.header, data);
            if (data_getway != null )
            {
                if( data_getway.Data.Count > 0 )
                {
                    return JsonConvert.DeserializeObject<Data_Goi_Kham>(data_getway.Data[0]);
                }    
             
            }
            return null;
        }
        /// <summary>
        /// Request wrapper used only by Lay_Chi_Tiet_Đat_Kham; its url and json properties match
        /// the members set on APIObject elsewhere.
        /// </summary>
        private class call_api
        {
            public string url { get; set; }
            public string json { get; set; }
        }
    }
}
