/*
 * Loads lab test results for the given visit code and shapes them into Item_LAB rows. The
 * constructor starts InitList on a thread-pool task. InitList fetches the visit's lab results and
 * the test code list, keeps the codes whose IsServiceDisabled is "true" as an exclusion set, and
 * skips any result whose TestCode is in that set. Each kept result gets a colour from its Abnormal
 * value. Load, Data and No_Data drive the loading, list and empty states.
 */
using CommunityToolkit.Maui.Alerts;
using HealthCare.Models;
using HealthCare.Services.HistoryVisit;
using Microsoft.Maui.ApplicationModel;
using Microsoft.Maui.Networking;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Input;
using Application = Microsoft.Maui.Controls.Application;

namespace HealthCare.ViewModels.FileUser
{
    public class XetNghiemViewModel : BaseViewModel
    {
        private HistoryVisitService historyVisitService;
        private IList<Item_LAB> item_LABs;
        private bool load;
        private bool data;
        private bool no_data;

        public IList<Item_LAB> list_item_lab
        {
            get { return item_LABs; }
            set
            {
                SetProperty(ref item_LABs, value);
            }
        }
        public bool Load
        {
            get { return load; }
            set { SetProperty(ref load, value); }
        }
        public bool Data
        {
            get { return data; }
            set { SetProperty(ref data, value); }
        }
        public bool No_Data
        {
            get { return no_data; }
            set { SetProperty(ref no_data, value); }
        }
        public ICommand BackCommand { get; set; }
        public XetNghiemViewModel(string visit_code)
        {
            // The task is neither awaited nor observed, so the constructor returns at once and an
            // exception in InitList is not reported. The property changes inside it are raised
            // from a background thread.
            Task.Run(async () => {
                await InitList(visit_code);
            });
            BackCommand = new Command(async () =>
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PopAsync();
            });
        }
        private async Task InitList(string visit_code)
        {
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                // The snackbar is marshalled to the main thread because this method runs on a
                // background task.
                await MainThread.InvokeOnMainThreadAsync(() => Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK", null, null, default));
                return;
            }
            Load = true;
            Data = false;
            No_Data = false;
            historyVisitService = new HistoryVisitService();
            list_item_lab = new List<Item_LAB>();

            var list_data_tam = new List<Item_LAB>();
            // Both service calls finish before any filtering: the lab results first, then the test
            // code list.
            var data_lab = await historyVisitService.GetHISListByServiceCode(visit_code);
            var list_test_code_data = new List<TestCodeData>();

            var data_test_code = await historyVisitService.GetListTestCode_MB();
            if (data_test_code != null && data_test_code.Count > 0)
            {
                foreach (var lab in data_test_code)
                {
                    var item_convert = JsonConvert.DeserializeObject<TestCodeData>(lab);
                    // Only codes flagged "true" join the exclusion list. A code missing from the
                    // response hides no result.
                    if (item_convert.IsServiceDisabled == "true")
                    {
                        list_test_code_data.Add(item_convert);
                    }
                }
            }
            if (data_lab != null && data_lab.Count > 0)
            {
                foreach (var lab in data_lab)
                {
                    var item_convert = JsonConvert.DeserializeObject<Item_Data_Xet_Nghiem>(lab);
                    // This is a linear search per result, so the cost grows with the number of
                    // results times the number of excluded codes.
                    if (list_test_code_data.FirstOrDefault(r => r.TestCode == item_convert.TestCode) == null)
                    {
                        var mau_sac = "#FFFFF";
                        // An Abnormal that is empty, missing or not an integer counts as 0. Values
                        // of 2 or more are orange, 1 is green, and anything else keeps the default
                        // colour.
                        if (int.TryParse(item_convert.Abnormal, out int bat_thuong) && bat_thuong >= 2)
                        {
                            mau_sac = "#f97e17";
                        }
                        else if (bat_thuong == 1)
                        {
                            mau_sac = "#038C48";
                        }

                        list_data_tam.Add(new Item_LAB
                        {
                            CategoryName = item_convert.CategoryName,
                            TestName = item_convert.TestName,
                            Result = item_convert.Result,
                            NormalRange = item_convert.NormalRange,
                            Unit = item_convert.Unit,
                            DateOrder = item_convert.DateOrder,
                            ResultTime = item_convert.Resulttime,
                            Mau_Sac = mau_sac
                        });
                    }
                }

                // If every result was excluded, the list is empty yet Data is true and No_Data
                // stays false.
                list_item_lab = list_data_tam;
                Load = false;
                Data = true;
            } 
            else
            {
                // This branch runs only when the service returned no lab results at all.
                Load = false;
                Data = false;
                No_Data = true;
            }
        }
        /// <summary>
        /// Mau_Sac carries the colour string chosen from Abnormal, and ResultTime is copied from
        /// the source field Resulttime.
        /// </summary>
        public class Item_LAB
        {
            public string CategoryName { get; set; }
            public string TestName { get; set; }
            public string Result { get; set; }
            public string NormalRange { get; set; }
            public string Unit { get; set; }
            public string DateOrder { get; set; }
            public string ResultTime { get; set; }
            public string Mau_Sac { get; set; }
        }
    }
}
