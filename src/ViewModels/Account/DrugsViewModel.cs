/*
 * Loads a list of prescriptions from DrugsService and opens a detail page for a tapped one. The
 * constructor calls InitList, which starts Get_Customer_Info without being awaited.
 * Get_Customer_Info gets the prescriptions as JSON records and fetches the details of each by its
 * ID. It turns the first detail record into a Data_Toa_Thuoc row and publishes the rows newest
 * first. Load and Done_Load tell the view whether the fetch is running or has ended.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Input;
using CommunityToolkit.Maui.Alerts;
using HealthCare.Data;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Views.Account;
using Microsoft.Maui.Controls;
using Microsoft.Maui.Networking;
using Newtonsoft.Json;

namespace HealthCare.ViewModels.Account
{
    public class DrugsViewModel : BaseViewModel
    {
        public DrugsService DrugsService { get; set; }

        private DateTime from = DateTime.Now;

        public DateTime From
        {
            get { return from; }
            set
            {
                SetProperty(ref from, value);
            }
        }

        private DateTime to = DateTime.Now;

        public DateTime To
        {
            get { return to; }
            set
            {
                SetProperty(ref to, value);
            }
        }

        private string status;

        public string Status
        {
            get { return status; }
            set
            {
                SetProperty(ref status, value);
            }
        }

        /// <summary>
        /// True while Get_Customer_Info is fetching, and Done_Load becomes true when it ends;
        /// without a network neither is changed, so both stay false.
        /// </summary>
        private bool load;

        public bool Load
        {
            get { return load; }
            set
            {
                SetProperty(ref load, value);
            }
        }

        private bool done_load;

        public bool Done_Load
        {
            get { return done_load; }
            set
            {
                SetProperty(ref done_load, value);
            }
        }

        /// <summary>
        /// Rows for the view, sorted by Id_Toa_Thuoc descending; the whole list is replaced rather
        /// than filled in place.
        /// </summary>
        private IList<Data_Toa_Thuoc> list_prescription_info;
        public IList<Data_Toa_Thuoc> List_Prescription_Info
        {
            get
            {
                return list_prescription_info;
            }
            set
            {
                SetProperty(ref list_prescription_info, value);
            }
        }

        public ICommand TapBackCommand { get; private set; }
        LoginDatabase loginDatabase = new LoginDatabase();

        public ICommand Searh { get; private set; }
        public ICommand DetailCommand { get; private set; }

        public DrugsViewModel()
        {
            InitList();

            TapBackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });

            // The tapped row arrives as the command parameter; a null parameter does nothing,
            // otherwise the row's ID string is handed to the detail page.
            DetailCommand = new Command(async (e) =>
            {
                if (e != null)
                {
                    Data_Toa_Thuoc t = e as Data_Toa_Thuoc;
                    await Application.Current.MainPage.Navigation.PushAsync(new DrugsDetailView(t.ID));
                }

            });

        }

        /// <summary>
        /// Declared async void so the constructor can start the load without awaiting it; the
        /// caller cannot tell when it completes.
        /// </summary>
        public async void InitList()
        {
            await Get_Customer_Info();
        }

        public async Task Get_Customer_Info()
        {
            // Without internet only a message is shown; the list and both loading flags keep their
            // current values.
            if(Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
            }
            else
            {
                Load = true;
                Done_Load = false;
                DrugsService = new DrugsService();
                // The login record is loaded before any service call, and its result is not kept
                // here.
                await loginDatabase.GetItems_Login_Info_Async();

                // Reset to an empty list before the fetch, so the list stays empty if the service
                // returns null.
                List_Prescription_Info = new List<Data_Toa_Thuoc>();

                List<Data_Toa_Thuoc> list_prescription_info_tam = new List<Data_Toa_Thuoc>();

                List<string> list_prescription = await DrugsService.Get_Customer_Info();

                if (list_prescription != null)
                {
                    foreach (string item in list_prescription)
                    {
                        Prescription convert_item = JsonConvert.DeserializeObject<Prescription>(item);

                        // One request per prescription, made one after another; only the first
                        // detail record is used, and a prescription with no details gets no row.
                        List<Prescription_Info> prescription_Info = await DrugsService.Get_Prescription_Info_By_List_ID(convert_item.ID.ToString());

                        if (prescription_Info != null && prescription_Info.Count > 0)
                        {
                            // StatusID 1 picks the first status label and any other value the
                            // second; Ket_Qua, Id_Toa_Thuoc and ICD_Other come from the
                            // prescription itself, the rest from its first detail record.
                            list_prescription_info_tam.Add(new Data_Toa_Thuoc()
                            {
                                ID = prescription_Info[0].ID.ToString(),
                                DoctorName = prescription_Info[0].DoctorName,
                                ICD_Name = prescription_Info[0].ICD_Name.ToString(),
                                Ngay_Tao = prescription_Info[0].CreateDate.ToString(),
                                Status = prescription_Info[0].StatusID == 1 ? "Đã Kê Toa" : "Đã Thanh Toán",
                                Ket_Qua = convert_item.Result,
                                Id_Toa_Thuoc = convert_item.ID,
                                ICD_Other = convert_item.ICD_Other
                            });
                        }

                    }

                    // Newest first by numeric prescription ID, e.g. IDs 3, 7, 5 become 7, 5, 3;
                    // the bound list is set once, after all rows are built.
                    List_Prescription_Info = list_prescription_info_tam.OrderByDescending(r => r.Id_Toa_Thuoc).ToList();
                }

                Load = false;
                Done_Load = true;
            }
        }

        /// <summary>
        /// One display row per prescription: ID is what DetailCommand passes on, and Id_Toa_Thuoc
        /// is the sort key.
        /// </summary>
        public class Data_Toa_Thuoc
        {
            public string ID { get; set; }
            public string Ngay_Tao { get; set; }
            public string ICD_Name { get; set; }
            public string ICD_Other { get; set; }
            public string DoctorName { get; set; }
            public string Status { get; set; }
            public string Ket_Qua { get; set; }
            public int Id_Toa_Thuoc { get; set; }
        }

    }
}
