/*
 * Shows the drug lines of one prescription. The constructor queues GetDetailByInfoID on the main
 * thread with the given id, and any exception there clears Load and shows its message in a
 * snackbar. GetDetailByInfoID fetches the detail records as JSON strings. It cuts each product
 * name down to the text between a dash and a '<' tag, and publishes new items that keep only the
 * trimmed name and the dosage.
 */
using CommunityToolkit.Maui.Alerts;
using CommunityToolkit.Mvvm.Input;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Services.Login;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using System.Windows.Input;

namespace HealthCare.ViewModels.Account
{
    public class DrugsDetailViewModel : BaseViewModel
    {
        public DrugsService DrugsService { get; set; }
        private bool load;
        public bool Load
        {
            get => load;
            set => SetProperty(ref load, value);
        }
        private bool done_load;
        public bool Done_Load
        {
            get => done_load;
            set => SetProperty(ref done_load, value);
        }
        private IList<Prescription_Detail_Info> list_prescription_detail_info;
        public IList<Prescription_Detail_Info> List_Prescription_Detail_Info
        {
            get { return list_prescription_detail_info; }
            set
            {
                this.SetProperty(ref list_prescription_detail_info, value);
            }
        }
        public ICommand TapBackCommand { get; private set; }
        /// <summary>
        /// The id given here is the only input to the load; TapBackCommand just pops the page.
        /// </summary>
        public DrugsDetailViewModel(string id)
        {
            TapBackCommand = new Command(async () =>
            {

                await App.Current.MainPage.Navigation.PopAsync();

            });

            // Runs on the main thread; a failure stops the spinner and is shown to the user.
            MainThread.BeginInvokeOnMainThread(async () =>
              {
                  try
                  {
                      await GetDetailByInfoID(id.ToString());
                  }
                  catch (Exception ex)
                  {
                      Load = false;
                      await App.Current.MainPage.DisplaySnackbar(ex.Message);
                  }

              });
        }
        public async Task GetDetailByInfoID(string id)
        {
            if (Connectivity.NetworkAccess != NetworkAccess.Internet)
            {
                await App.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
            }
            else
            {
                Load = true; Done_Load = false;
                DrugsService = new DrugsService();
                List_Prescription_Detail_Info = new List<Prescription_Detail_Info>();

                // Each element is one JSON object for a single prescription line.
                List<string> rs = await DrugsService.GetDetailByInfoID(id);

                // A null or empty result skips the rebuild and the flag reset, so the list stays
                // empty and Load keeps the true value set above.
                if (rs != null && rs.Count > 0)
                {
                    List<Prescription_Detail_Info> list = new List<Prescription_Detail_Info>();
                    foreach (string record in rs)
                    {
                        string thuoc = "";
                        Prescription_Detail_Info item = JsonConvert.DeserializeObject<Prescription_Detail_Info>(record);
                        // A name like "X - Drug<tag>" yields "Drug": text starts two characters
                        // after the first '-' and ends before the first '<'. For "A - Para<b>",
                        // indexOf1 is 2 and indexOf2 is 8, giving Substring(4, 4) = "Para".
                        int indexOf1 = item.Product_Name.IndexOf("-");
                        int indexOf2 = item.Product_Name.IndexOf("<");
                        // A name with neither character is kept whole; with only one of them, or
                        // '<' before the dash, the missing bound falls back to the name's start or end.
                        if (indexOf1 == -1 && indexOf2 == -1)
                        {
                            thuoc = item.Product_Name;
                        }
                        else
                        {
                            // Math.Min keeps start inside the name. For "Abc-" the dash is at 3
                            // and the length is 4, so start is 4 and the result is "", not an
                            // out-of-range error.
                            int start = indexOf1 == -1 ? 0 : Math.Min(indexOf1 + 2, item.Product_Name.Length);
                            // A name with no dash, such as "Para<b>", gives start 0 and end 4, so
                            // the result is "Para".
                            int end = indexOf2 < start ? item.Product_Name.Length : indexOf2;
                            thuoc = item.Product_Name.Substring(start, end - start);
                        }
                        // Only the trimmed name and Dosage are copied, and every other field of
                        // the deserialized item is dropped.
                        list.Add(new Prescription_Detail_Info
                        {
                            Product_Name = thuoc,
                            Dosage = item.Dosage
                        });

                    }
                    List_Prescription_Detail_Info = list;
                    Load = false; Done_Load = true;
                }


            }
        }
    }
}
