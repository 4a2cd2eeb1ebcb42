/*
 * View model for a popup that looks up a patient by phone and saves them as a relative of the
 * logged-in patient. The constructor runs Init, which, when online, clears both result flags and
 * starts loading the relationship types. SearchCommand runs Check_Patient_Info, which fills the
 * form from the found patient or marks the search as empty. SaveCommand runs Save_Relationship,
 * which needs Ho_Ten filled by a search. It combines the logged-in patient's record with the form
 * and the chosen relationship and sends them to the account service.
 */
using CommunityToolkit.Maui.Alerts;
using HealthCare.Data;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Services.Login;
using HealthCare.Views.Login;
using Microsoft.Maui.Networking;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace HealthCare.ViewModels.Account
{
    public class PopupAddPeopleViewModel : BaseViewModel
    {
        AccountService accountService;
        LoginService loginService;
        string hoten;
        public string Ho_Ten
        {
            set { SetProperty(ref hoten, value); }
            get { return hoten; }
        }
        string mabn;
        public string Ma_BN
        {
            set { SetProperty(ref mabn, value); }
            get { return mabn; }
        }
        string ngaysinh;
        public string Ngay_Sinh
        {
            set { SetProperty(ref ngaysinh, value); }
            get { return ngaysinh; }
        }
        string gioitinh;
        public string Gioi_Tinh
        {
            set { SetProperty(ref gioitinh, value); }
            get { return gioitinh; }
        }
        string sdt;
        public string SDT
        {
            set { SetProperty(ref sdt, value); }
            get { return sdt; }
        }
        string cccd;
        public string CCCD
        {
            set { SetProperty(ref cccd, value); }
            get { return cccd; }
        }
        string email;
        public string Email
        {
            set { SetProperty(ref email, value); }
            get { return email; }
        }
        string phone;
        public string Phone
        {
            set { SetProperty(ref phone, value); }
            get { return phone; }
        }
        string idpatientclient;
        public string IdPatientClient
        {
            set { SetProperty(ref idpatientclient, value); }
            get { return idpatientclient; }
        }
        string id;
        public string Id
        {
            set { SetProperty(ref id, value); }
            get { return id; }
        }
        /// <summary>
        /// Result flags: both are false before a search, and after a lookup exactly one is true,
        /// with Co_Data_User set when a patient was found.
        /// </summary>
        bool khongdata;
        public bool Khong_Data_User
        {
            set { SetProperty(ref khongdata, value); }
            get { return khongdata; }
        }
        bool codata;
        public bool Co_Data_User
        {
            set { SetProperty(ref codata, value); }
            get { return codata; }
        }
        IList<Relationship> relationships;
        public IList<Relationship> Relationships
        {
            get { return relationships; }
            set { SetProperty(ref relationships, value); }
        }
        /// <summary>
        /// The selected relationship type; if it is left null, it is saved as type 0.
        /// </summary>
        Relationship relationship;
        public Relationship Relationship
        {
            get { return relationship; }
            set { SetProperty(ref relationship, value); }
        }

        public System.Windows.Input.ICommand BackCommand { get; set; }
       
        public System.Windows.Input.ICommand SearchCommand { get; set; }
        public System.Windows.Input.ICommand SaveCommand { get; set; }


        public PopupAddPeopleViewModel()
        {
            // Init is async void and is not awaited, so the constructor returns before the
            // relationship list loads.
            Init();
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync(); 

            });
            SearchCommand = new Command(async () =>
            {
                // Check_Patient_Info is async void, so the command finishes before the search
                // does, whereas SaveCommand awaits its task.
                Check_Patient_Info();
            });
            SaveCommand = new Command(async () =>
            {
                await Save_Relationship();
            });
        }
        
        public async void Init()
        {
            if (Connectivity.Current.NetworkAccess == NetworkAccess.Internet)
            {
                Khong_Data_User=false;
                Co_Data_User=false;
                // Get_Data_Relationship is also async void, so Init returns before Relationships
                // is filled.
                Get_Data_Relationship();
                return;
            }
            else
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
            }
        }

        public async void Get_Data_Relationship()
        {
            accountService = new AccountService();
            List<string> r = await accountService.Get_Dropdown_Family_Relationships_Type();
            List<Relationship> list = new List<Relationship>();
            // Relationships is reset to an empty list first and replaced once parsing ends, so a
            // null or empty service result leaves it empty. Each item is JSON text parsed into a
            // Relationship.
            Relationships = new List<Relationship>();
            if (r != null && r.Count > 0)
            {
                foreach (var item in r)
                {

                    Relationship data = JsonConvert.DeserializeObject<Relationship>(item);
                    list.Add(data);
                }
            }
            Relationships = list;
        }

        public async void Check_Patient_Info()
        {
            if (Connectivity.Current.NetworkAccess == NetworkAccess.Internet)
            {
                loginService = new LoginService();
                // An empty phone does nothing and shows no message.
                if (!string.IsNullOrEmpty(Phone))
                {
                    Info_Login_Data info = await loginService.GetInfo_Login_Async();
                    // The phone is compared with the logged-in account's UserName, and a match is
                    // refused as the user's own account.
                    if (Phone != info.UserName)
                    {
                        var result = await loginService.Get_Partient_Info_With_Phone(Phone);
                        if (result != null)
                        {
                            Patients_Info patient = JsonConvert.DeserializeObject<Patients_Info>(result);

                            Ho_Ten = patient.FullName;
                            // The birthday is formatted day first, so 1990-03-05 becomes
                            // 05-03-1990; an empty text form gives an empty field.
                            Ngay_Sinh = !string.IsNullOrEmpty(patient.Birthday.ToString()) ? DateTime.Parse(patient.Birthday.ToString()).ToString("dd-MM-yyyy") : "";
                            Gioi_Tinh = patient.Sex;
                            SDT = patient.Phone;
                            CCCD = patient.IDCard;
                            Email = patient.Email;
                            Ma_BN = patient.UserName;
                            Id = patient.ID.ToString();
                            Khong_Data_User = false;
                            Co_Data_User = true;
                            IdPatientClient = patient.IdPatitentsClient.ToString();
                        }
                        else
                        {
                            // Clearing Ho_Ten and the ids makes Save_Relationship refuse until a
                            // new search succeeds. Ngay_Sinh, SDT and the other fields keep their
                            // values from an earlier search.
                            Ho_Ten = null;
                            Id = null;
                            IdPatientClient = null;
                            Khong_Data_User = true;
                            Co_Data_User = false;
                        }
                    }
                    else
                    {
                        await Application.Current.MainPage.DisplayAlert("Thông báo", "Tài khoản này là của chính chủ ! Không thể thêm", "Ok");
                    }

                    
                }
            }
            else 
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
            }

        }

        public async Task Save_Relationship()
        {
            if (Connectivity.Current.NetworkAccess == NetworkAccess.Internet)
            {
                if (!string.IsNullOrEmpty(Ho_Ten))
                {
                    // Reuses the service created when the relationship types were loaded, or makes
                    // a new one if that has not happened yet.
                    accountService ??= new AccountService();
                    ADM_Patients_Info info = await accountService.GetData_PatientInfo();
                    Data_Relationships data = new Data_Relationships();
                    // Int32.Parse throws if the stored client id is not numeric, and nothing here
                    // catches that.
                    data.Patients_Info_Main = Int32.Parse(info.IdPatitentsClient);
                    // An empty patient client id is sent as 0.
                    data.Patients_Info_Sub = !string.IsNullOrEmpty(IdPatientClient) ? Int32.Parse(IdPatientClient) : 0;
                    if (Relationship != null)
                    {
                        data.Family_Relationships_TypeID = Int32.Parse(Relationship.id);
                    }
                    else
                    {
                        data.Family_Relationships_TypeID = 0;
                    }
                    data.CreateUser = info.UserName;
                    // The birthday is sent as the dd-MM-yyyy text built during the search.
                    data.Birthday = Ngay_Sinh;
                    data.Sex = Gioi_Tinh;
                    data.Phone = SDT;
                    data.IDCard = CCCD;
                    data.FullName = Ho_Ten;
                    string json = JsonConvert.SerializeObject(data);
                    string result = await accountService.Put_Relationship(json);
                    // Whatever text Put_Relationship returns is shown as the alert message.
                    await Application.Current.MainPage.DisplayAlert("Thông báo", result, "OK");
                }
                else if (string.IsNullOrEmpty(Ho_Ten))
                {
                    // Reached when no search has filled Ho_Ten yet.
                    await Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng tìm kiếm thông tin trước ", "OK");
                }
            }
            else
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
            }
        }
    }
    
}
