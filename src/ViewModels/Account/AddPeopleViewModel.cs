/*
 * Lists the family members linked to one patient and lets the user expand a details section, add a
 * member or delete one. Init fetches the relationship records as JSON strings and deserializes
 * each into Data_Relationships. DeleteCommand asks for confirmation, deletes through
 * AccountService using the stored user name, and then calls Init again with the patient id the
 * constructor captured.
 */
using CommunityToolkit.Maui.Alerts;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Services.Login;
using HealthCare.Views.Account;
using Microsoft.Maui.Networking;
using System.Collections.Generic;
using System.Threading.Tasks;
using System.Windows.Input;
namespace HealthCare.ViewModels.Account
{
    public class AddPeopleViewModel : BaseViewModel
    {
        AccountService accountService;
        LoginService loginService;
        private string thumo;
        public string Thumo
        {
            get => thumo;
            set => SetProperty(ref thumo, value);
        }
        private bool dieukhoan;
        public bool Dieukhoan
        {
            get => dieukhoan;
            set => SetProperty(ref dieukhoan, value);
        }
        public ICommand TapBackCommand { get; private set; }
        public ICommand quyenloiCommnad { get; private set; }
        public ICommand themthanhvienCommnad { get; private set; }
        public ICommand DeleteCommand { get; private set; }
        private bool load;
        public bool Load
        {
            get => load;
            set => SetProperty(ref load, value);
        }

        private bool showdata;
        public bool ShowData
        {
            get => showdata;
            set => SetProperty(ref showdata, value);
        }
        private IList<Data_Relationships> data_Relationships;
        public IList<Data_Relationships> List_Data_Relationships
        {
            get { return data_Relationships; }
            set
            {
                this.SetProperty(ref data_Relationships, value);
            }
        }
        /// <summary>
        /// The constructor only wires up the commands; the list stays empty until Init is called.
        /// The id_patient value is captured so that every delete reloads the same patient's list.
        /// </summary>
        public AddPeopleViewModel(string id_patient)
        {
            TapBackCommand = new Command(async () =>
            {

                await App.Current.MainPage.Navigation.PopAsync();

            });

            // Dieukhoan and the Thumo label flip together, and Thumo always shows the action the
            // next tap will perform.
            quyenloiCommnad = new Command(() =>
            {
                if (this.Dieukhoan == true)
                {
                    this.Dieukhoan = false;
                    this.Thumo = "( Mở rộng )";
                }
                else
                {
                    this.Dieukhoan = true;
                    this.Thumo = "( Thu gọn )";
                }
            });

            themthanhvienCommnad = new Command(() =>
            {
                App.Current.MainPage.Navigation.PushAsync(new PopupAddPeopleView());
            });
            // The reload runs after Delete returns whether or not anything was deleted, including
            // when the user declines or is offline.
            DeleteCommand = new Command(async (e) =>
            {
                var item = e as Data_Relationships;
                await Delete(item);
                await this.Init(id_patient);
            });

        }

        /// <summary>
        /// Resets the expand state and the label, clears the list and shows the loading state, then
        /// fills the list. When offline it only shows a snackbar.
        /// </summary>
        public async Task Init(string id_patient)
        {
            if (Connectivity.NetworkAccess != NetworkAccess.Internet)
            {
                await App.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");

            }
            else
            {
                this.Dieukhoan = false;
                Load = true;
                ShowData = false;
                this.Thumo = "( Mở rộng )";

                accountService = new AccountService();
                loginService = new LoginService();

                this.List_Data_Relationships = new List<Data_Relationships>();
                List<Data_Relationships> list_tam = new List<Data_Relationships>();


                // Each element is one JSON object; a null result leaves the list empty, but
                // ShowData still becomes true.
                List<string> rs = await accountService.Get_Data_Relationships(id_patient);
                if (rs != null)
                {
                    foreach (string record in rs)
                    {

                        Data_Relationships item = Newtonsoft.Json.JsonConvert.DeserializeObject<Data_Relationships>(record);
                        list_tam.Add(item);
                    }
                    this.List_Data_Relationships = list_tam;
                }

                Load = false;
                ShowData = true;
            }

        }

        public async Task Delete(Data_Relationships item)
        {
            if (Connectivity.NetworkAccess != NetworkAccess.Internet)
            {
                await App.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
            }
            else
            {
                // The deletion goes ahead only when the sheet returns "Ok"; any other choice, or
                // dismissing the sheet, skips it.
                if (await App.Current.MainPage.DisplayActionSheet("Thông báo", "Ok", "Cancle", "Bạn chắc chắn muốn xóa người thân này") == "Ok")
                {
                    accountService = new AccountService();
                    loginService = new LoginService();

                    // The user name sent with the delete comes from the first stored user project
                    // entry.
                    List<User_Project_Data> list_info = await loginService.Get_List_Data_User_Project();
                    var rs = await accountService.Delete_Relationship(item.ID, list_info[0].UserName);
                    await App.Current.MainPage.DisplayAlert("Thông báo", rs, "Ok");
                }

            }
        }
    }
}
