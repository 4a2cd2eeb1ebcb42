/*
 * Shows one test result: the text of the first visit record in group "DT-KX-TL" and, if one
 * exists, an attached image. InitList chains four service calls, each using an ID from the
 * previous reply. They fetch the visits by group code, the print result of the first visit, the
 * patient detail for that result and the image for the detail's image ID. Khong_Data with
 * Khong_Co_Data, and Show_Data with Content and IMG, drive two panels, and at most one of them is
 * switched on.
 */
using HealthCare.Models;
using HealthCare.Services.HistoryVisit;
using HealthCare.ViewModels;
using CommunityToolkit.Maui.Alerts;
using System.Net.NetworkInformation;
using System.Windows.Input;
using HealthCare.Services.Login;

namespace HealthCare.ViewModels.FileUser
{
    public class DienTimViewModel : BaseViewModel
    {
        HistoryVisitService historyVisitService;
        private string khong_co_data;
        public string Khong_Co_Data
        {
            get => khong_co_data;
            set
            {
                SetProperty(ref khong_co_data, value);
            }
        }
        private bool khong_data;
        public bool Khong_Data
        {
            get => khong_data;
            set
            {
                SetProperty(ref khong_data, value);
            }
        }
        private bool show_data;
        public bool Show_Data
        {
            get => show_data;
            set
            {
                SetProperty(ref show_data, value);
            }
        }
        private string content;
        public string Content
        {
            get => content;
            set
            {
                SetProperty(ref content, value);
            }
        }
        private ImageSource img;
        public ImageSource IMG
        {
            get => img;
            set
            {
                SetProperty(ref img, value);
            }
        }
        public ICommand BackCommand { get; set; }
        public DienTimViewModel()
        {
            // Loading runs on the UI thread, so the properties below are set there.
            MainThread.BeginInvokeOnMainThread(async () => { await InitList(); });
            // Pops one page off the navigation stack to return to the calling page.
            BackCommand = new Command(async () => { await Application.Current.MainPage.Navigation.PopAsync(); });
        }
        private async Task InitList()
        {
            // Offline, only a snackbar appears, and both panel flags keep their default false
            // values.
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current!.MainPage!.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
            }
            else
            {
                historyVisitService = new HistoryVisitService();
                // Both panels are hidden until the outcome is known. If any lookup before the
                // result text returns nothing, both stay hidden.
                Khong_Data = false;
                Show_Data = false;
                var data = await historyVisitService.GetItems_History_Visit_By_Group_View_Code_Async("DT-KX-TL");
                if (data != null && data.Count > 0)
                {
                    // Only data[0] is used and any further visits are ignored. The reply is
                    // treated as a single object, and its Normal field decides which panel is
                    // shown.
                    var list_item = await historyVisitService.GetDataPrintResult5(data[0].ID);
                    // An empty or null Normal counts as no result. The message joins FullName and
                    // ServicesName with " - " and appends a fixed suffix.
                    if (list_item.Normal == "" || list_item.Normal == null)
                    {
                        Khong_Co_Data = list_item.FullName + " - " + list_item.ServicesName + " : Không tìm thấy kết quả";
                        Khong_Data = true;
                    }
                    else
                    {
                        // The detail lookup uses list_item.ID, the print result's ID, not the
                        // visit ID from the first call.
                        var item = await historyVisitService.GetPatientInfoLis_DT(list_item.ID);
                        if (item != null)
                        {
                            // Show_Data turns on as soon as the text is set, before the image
                            // request, so the text appears first and the image fills in when it
                            // returns.
                            Content = item.Content;
                            Show_Data = true;
                            // An image ID of 0 or below means there is no image. In that case
                            // only the text is displayed.
                            if (item.IMG_InfoID > 0)
                            {
                                var item_img = await historyVisitService.GetImageInfo1(item.IMG_InfoID);
                                if (item_img != null)
                                {
                                    // If the image lookup returns null, IMG keeps whatever value
                                    // it had before.
                                    IMG = item_img.Content;
                                }
                            }
                        }
                    }
                }
            }
        }
    }
}
