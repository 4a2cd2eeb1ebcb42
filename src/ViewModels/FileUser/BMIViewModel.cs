/*
 * Loads the signed-in user's BMI history when the view model is created and exposes it as a
 * bindable list of display rows. InitList checks for internet access and fetches the records
 * through LoginService. For each record that has a BMI value it also fetches a result text, then
 * publishes the finished list in one assignment. Load and Done_Load bracket the fetch so a view
 * can switch between a busy state and the list.
 */
using HealthCare.Models;
using HealthCare.Services.Login;
using HealthCare.ViewModels;
using CommunityToolkit.Maui.Alerts;
using System.Net.NetworkInformation;
using System.Windows.Input;

namespace HealthCare.ViewModels.FileUser
{
    public class BMIViewModel : BaseViewModel
    {
        LoginService loginService;
        private bool load;
        public bool Load
        {
            get => load;
            set
            {
                SetProperty(ref load, value);
            }
        }
        private bool done_load;
        public bool Done_Load
        {
            get => done_load;
            set
            {
                SetProperty(ref done_load, value);
            }
        }
        private IList<Item_Data_BMI> list_bmi;
        public IList<Item_Data_BMI> List_BMI
        {
            get => list_bmi;
            set
            {
                SetProperty(ref list_bmi, value);
            }
        }
        public class Item_Data_BMI
        {
            public string? NgayKham { get; set; }
            public string? CanNang { get; set; }
            public string? ChieuCao { get; set; }
            public string? BMI { get; set; }
            public string? KetQua { get; set; }
        }
        public ICommand BackCommand { get; set; }
        /// <summary>
        /// InitList is started without being awaited, so the constructor returns before the data
        /// arrives and the bound properties change afterwards.
        /// </summary>
        public BMIViewModel()
        {
            InitList();
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
        }
        public async void InitList()
        {
            // When offline only a snackbar is shown: Load and Done_Load keep their defaults and
            // List_BMI stays null.
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current!.MainPage!.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
            }
            else
            {
                Load = true;
                Done_Load = false;
                loginService = new LoginService();
                // List_BMI is reset to an empty list first, so no stale rows show while records
                // load; the full list replaces it only after every lookup has finished.
                List_BMI = new List<Item_Data_BMI>();
                var list_tam = new List<Item_Data_BMI>();
                var res = await loginService.GetData_Info_Login_Async();
                if (res != null && res.Count > 0)
                {
                    foreach (var item in res)
                    {
                        // A record with no BMI value gets an empty result text and skips the extra
                        // service call.
                        string cn = "";
                        if (!string.IsNullOrEmpty(item.BMI_Result))
                        {
                            // Lookups run one after another, one awaited call per record, so load
                            // time grows with the number of records.
                            cn = await loginService.GetBmiInfoByValue(item.BMI_Result);
                        }
                        // Missing fields become empty strings rather than null, and weight and
                        // height get a unit suffix; for example, a weight of "62" is shown as
                        // "62(kg)".
                        list_tam.Add(new Item_Data_BMI
                        {
                            NgayKham = !string.IsNullOrEmpty(item.Date) ? item.Date : "",
                            CanNang = !string.IsNullOrEmpty(item.Weight) ? item.Weight + "(kg)" : "",
                            ChieuCao = !string.IsNullOrEmpty(item.Height) ? item.Height + "(cm)" : "",
                            BMI = !string.IsNullOrEmpty(item.BMI_Result) ? item.BMI_Result : "",
                            KetQua = cn
                        });
                    }
                }
                List_BMI = list_tam;
                Load = false;
                Done_Load = true;
            }
        }
    }
}
