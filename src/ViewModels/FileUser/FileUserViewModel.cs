/*
 * Shows the user's visit history as a list of FileUserModel rows, lets the user filter it by date,
 * and opens the detail page for a row. The constructor creates a MainService, queues InitList on
 * the main thread and wires the commands. InitList checks connectivity and then calls Reload_Data
 * for the full history, while Search asks the service for the visits on the Ngay date. Both
 * methods map each service item field by field into a FileUserModel and set the Load, Load_Data
 * and Khong_Co_Data flags. DetailCommand passes a row's Ma_Benh_An, Id_Visit_Client, Url and
 * Header to FileUserDetailView.
 */
using HealthCare.Models;
using System.Windows.Input;
using HealthCare.Views.FileUser;
using HealthCare.Services.Main;
using Command = Microsoft.Maui.Controls.Command;
using Microsoft.Maui.Controls;

namespace HealthCare.ViewModels.FileUser
{
    public class FileUserViewModel : BaseViewModel
    {
        #region Constructor
        MainService mainService ;
        private bool load;
        private bool load_data;
        private IList<FileUserModel> _reminderList;
        string tim_ngay;
        private bool khong_có_data;

        public bool Load { get => load; set { SetProperty(ref load, value); } }
        public bool Load_Data { get => load_data; set { SetProperty(ref load_data, value); } }

        public IList<FileUserModel> ReminderList
        {
            get => _reminderList;
            set
            {
                SetProperty(ref _reminderList, value);
            }
        }
        private DateTime tim = DateTime.Now;
        /// <summary>
        /// Every assignment to Tim, even one with an unchanged value, queues a Search on the main
        /// thread. Search filters by Ngay, not by Tim.
        /// </summary>
        public DateTime Tim { get => tim; set { SetProperty(ref tim, value); MainThread.BeginInvokeOnMainThread(async () =>
        {
                await Search();
        }); } }
        private DateTime ngay = DateTime.Now;
        /// <summary>
        /// Search sends this date as text formatted "dd/MM/yyyy" in the invariant culture, so a
        /// single-digit day or month is zero-padded.
        /// </summary>
        public DateTime Ngay { get => ngay; set { SetProperty(ref ngay, value); } }

        public string Tim_Ngay { get => tim_ngay; set { if (tim_ngay != value) { SetProperty(ref tim_ngay, value); } } }


        public bool Khong_Co_Data { get => khong_có_data; set { SetProperty(ref khong_có_data, value); } }
        #endregion
        #region Command
        public ICommand DetailCommand { get; set; }
        public ICommand AddCommand { get; set; }
        public ICommand ReloadCommand { get; private set; }
        public ICommand TimCommand { get; private set; }
        public ICommand TapBackCommand { get; set; }
        #endregion
        public FileUserViewModel()
        {
            mainService = new MainService();
            MainThread.BeginInvokeOnMainThread(async () =>
            {
                await InitList();
            });
            TapBackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });

            // PushAsync is not awaited, so the command returns before navigation has finished.
            DetailCommand = new Command<object>(e =>
            {
                var item = e as FileUserModel;    
               
                    Application.Current.MainPage.Navigation.PushAsync(new FileUserDetailView(item.Ma_Benh_An, item.Id_Visit_Client,item.Url,item.Header));
                

            });
            // Calls Reload_Data directly, so unlike InitList this path does no connectivity check
            // first.
            ReloadCommand = new Command(async () =>
            {
                await Reload_Data();
            });
            TimCommand = new Command(async () =>
            {
                await Search();
            });

        }
        #region Method
        /*Kiểm tra mạng internet*/
        public async Task InitList()
        {
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }

            await Reload_Data();
        }
        /*Khởi tạo dữ liệu*/
        private async Task Reload_Data()
        {
            // Khong_Co_Data is cleared first, so an earlier empty result is not still flagged
            // during the reload.
            Load = true;
            Load_Data = false;
            Khong_Co_Data = false;
            var list_data = new List<FileUserModel>();
            var lst = await mainService.List_History_Visit();
            // ReminderList is replaced only when items come back. On an empty result, the previous
            // list object stays assigned while Load_Data is set false and Khong_Co_Data true.
            if (lst != null && lst.Count > 0)
            {
                foreach (var item in lst)
                {
                    list_data.Add(new FileUserModel { Ten_Goi_Kham = item.VisitTypeName, Ngay_Kham = item.Date, Ma_Benh_An = item.CodeVisitClient, Dia_Chi = item.Address, Id_Visit_Client = item.IDVisitClient, Url = item.URL, Header = item.Header });
                }
                ReminderList = list_data;
                Load = false;
                Load_Data = true;

            }
            else
            {
                Load = false;
                Load_Data = false;
                Khong_Co_Data = true;
            }
        }
        /*Tìm kiếm hồ sơ bệnh án bằng ngày*/
        private async Task Search()
        {
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }
            Load = true;
            Load_Data = false;

            // The old rows are dropped before the service call by assigning an empty list.
            ReminderList = new List<FileUserModel>();
            var list_data = new List<FileUserModel>();
            // A new MainService replaces the one created in the constructor on every search.
            mainService = new MainService();
            var lst = await mainService.Search_History_Visit(Ngay.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture));
            // Unlike Reload_Data, an empty result here leaves Khong_Co_Data as it was and ends
            // with an empty ReminderList and Load_Data true.
            if (lst != null && lst.Count > 0)
            {
                list_data = new List<FileUserModel>();
                foreach (var item in lst)
                {
                    list_data.Add(new FileUserModel { Ten_Goi_Kham = item.VisitTypeName, Ngay_Kham = item.Date, Ma_Benh_An = item.CodeVisitClient, Dia_Chi = item.Address, Id_Visit_Client = item.IDVisitClient, Url = item.URL, Header = item.Header });
                }

            }
            // This clears the temporary empty list assigned above; list_data then becomes the
            // bound list.
            ReminderList.Clear();
            ReminderList = list_data;

            Load = false;
            Load_Data = true;

        }
        #endregion
        /// <summary>
        /// One history row, copied field by field from a service item. Url and Header are passed on
        /// to the detail page, where they decide which branch it loads.
        /// </summary>
        public class FileUserModel
        {
            public string Ten_Goi_Kham { get; set; }
            public string Ngay_Kham { get; set; }
            public string Ma_Benh_An { get; set; }
            public string Dia_Chi { get; set; }
            public string Id_Visit_Client { get; set; }
            public string Url { get; set; }
            public string Header { get; set; }
        }
    }
}
