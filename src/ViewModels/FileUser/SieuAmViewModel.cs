/*
 * Loads the visit history for group view code "SA-NS" and turns each visit into a SieuAm_Group row
 * for a list. The constructor starts InitList on the main thread. For each visit, InitList fetches
 * a detail record, then any linked image entries, and keeps their Content values as image URLs. It
 * then maps the normal flag and detail fields into display strings. Load is true while fetching,
 * and Data becomes true only when visits were returned. DetailCommand opens SieuAmDetailView for a
 * row with non-empty Content; otherwise it alerts that no result exists yet.
 */
using CommunityToolkit.Maui.Alerts;
using Microsoft.Maui.ApplicationModel;
using Microsoft.Maui.Networking;
using Newtonsoft.Json;
using HealthCare.Models;
using HealthCare.Services.HistoryVisit;
using HealthCare.Views.FileUser;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using System.Drawing;
using System.Windows.Input;
using Application = Microsoft.Maui.Controls.Application;
using Color = System.Drawing.Color;

namespace HealthCare.ViewModels.FileUser
{
    public class SieuAmViewModel : BaseViewModel
    {
        private HistoryVisitService historyVisitService;
        private IList<SieuAm_Group> sieuAm_Groups;
        private bool data;
        private bool load;
        /// <summary>
        /// Holds the image list of the visit being processed. It is overwritten for each visit and
        /// only read within that same iteration.
        /// </summary>
        private List<string> data_img { get; set; }

        public IList<SieuAm_Group> sieuAmViews
        {
            get { return sieuAm_Groups; }
            set
            {
                SetProperty(ref sieuAm_Groups, value);
            }
        }

        public bool Data
        {
            get { return data; }
            set { SetProperty(ref data, value); }
        }
        public bool Load
        {
            get { return load; }
            set { SetProperty(ref load, value); }
        }
        public ICommand BackCommand { get; set; }
        public ICommand DetailCommand { get; set; }
        public SieuAmViewModel()
        {
            // Runs on the UI thread; an exception thrown inside InitList is logged and loading ends.
            MainThread.BeginInvokeOnMainThread(async () => {
                try
                {
                    await InitList();
                }
                catch (Exception ex)
                {
                    System.Diagnostics.Debug.WriteLine(ex);
                    Load = false;
                }
            });
            BackCommand = new Command(async () =>
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PopAsync();
            });

            DetailCommand = new Command<object>(async (e) =>
            {
                // A command parameter that is not a SieuAm_Group is ignored without any message.
                if (e is SieuAm_Group item)
                {
                    if (!string.IsNullOrEmpty(item.Content))
                    {
                        await Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PushAsync(new SieuAmDetailView(item));
                    }
                    else
                    {
                        await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Chưa có kết quả bệnh án", "Ok");
                    }
                }
            });
        }
        private async Task InitList()
        {
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK", null, null, default);
                return;
            }
            // These flags are set only after the connectivity check, so without internet Data and
            // Load keep their previous values.
            Data = false;
            Load = true;
            historyVisitService = new HistoryVisitService();
            // The bound list is emptied first, and the full list is assigned only after every
            // visit is processed, so the view never sees a partly filled list.
            sieuAmViews = new List<SieuAm_Group>();
            var list_data_tam = new List<SieuAm_Group>();
            var list_history_visit = await historyVisitService.GetItems_History_Visit_By_Group_View_Code_Async("SA-NS");
            if(list_history_visit != null && list_history_visit.Count > 0)
            {
                foreach (var entry in list_history_visit)
                {
                    var list_img = new List<string>();
                    // Visits are handled one after another, so N visits cost N detail calls plus
                    // up to N image calls.
                    var sa_data = await historyVisitService.Get_Data_Item_SA_DT(entry.ID);
                    // Images are fetched only when the detail has an IMG_InfoID, and its ToString
                    // form is passed as the array argument.
                    if(sa_data.IMG_InfoID != null)
                    {
                        data_img = await historyVisitService.Get_ImageInfo_by_Array(sa_data.IMG_InfoID.ToString());
                        if(data_img != null && data_img.Count > 0)
                        {
                            foreach (var item in data_img)
                            {
                                // Each image entry is a JSON string, and only its Content field is
                                // kept as the image URL.
                                var url = JsonConvert.DeserializeObject<Item_IMG_SA_DT>(item).Content;
                                list_img.Add(url);
                            }
                        }
                    }
                    // Normal is compared as a string. "true" maps to "Bình Thường", "false" maps
                    // to "Bất Thường", and any other value leaves the status empty.
                    var value = "";
                    //value bình thường hay bất thường
                    if (entry.Normal == "true")
                    {
                        value = "Bình Thường";
                    }
                    else if (entry.Normal == "false")
                    {
                        value = "Bất Thường";
                    }

                    // A missing doctor gives an empty string, and a missing Result shows only the
                    // label "Chẩn đoán :". A missing Content gives "", which later makes
                    // DetailCommand show the no-result alert.
                    list_data_tam.Add(new SieuAm_Group { 
                        ID = entry.ID,
                        Muc_Kham = entry.ServicesName,
                        Tinh_Trang = value,
                        Bac_Si = !string.IsNullOrEmpty(entry.Doctor_PerformedID) ? "Bác sĩ thực hiện : " + entry.Doctor_PerformedID : "",
                        Chan_Doan = sa_data.Result != null ? sa_data.Result.ToString() : "Chẩn đoán :",
                        List_IMG = list_img,
                        Content = sa_data.Content != null ? sa_data.Content.ToString() : ""
                    });
                }

                sieuAmViews = list_data_tam;
                // When the service returns no records, only Load is reset and Data stays false.
                Data = true;
                Load = false;
            }
            else
            {
                Load = false;
            }
        }
        /// <summary>
        /// One display row per visit. List_IMG holds the image URLs, and Content decides whether
        /// the detail page can be opened.
        /// </summary>
        public class SieuAm_Group
        {
            public string Muc_Kham { get; set; }
            public string ID { get; set; }
            public string Tinh_Trang { get; set; }
            public string Bac_Si { get; set; }
            public string Chan_Doan { get; set; }
            public List<string> List_IMG { get; set; }
            public string Content { get; set; }
        }
    }
}
