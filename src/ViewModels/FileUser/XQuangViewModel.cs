/*
 * Lists X-ray results for visits in group view code "XRAY-PACS". The constructor calls InitList
 * without awaiting it. InitList fetches the visits, asks the service for each visit's PACS result
 * strings, and deserializes each string into a GetPacsResult. Each result becomes one List_PACS
 * row, combined with the visit's service name and doctor. Data and No_Data tell the view whether
 * to show the rows or an empty message. DetailCommand opens a row's film link when internet is
 * available, and XQuangDetailViewModel takes a List_PACS for its detail page.
 */
using CommunityToolkit.Maui.Alerts;
using HealthCare.Models;
using HealthCare.Services.HistoryVisit;
using Microsoft.Maui.ApplicationModel;
using Microsoft.Maui.Networking;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Windows.Input;

using Application = Microsoft.Maui.Controls.Application;
namespace HealthCare.ViewModels.FileUser
{
    public class XQuangViewModel : BaseViewModel
    {
        private HistoryVisitService historyVisitService;
        private bool data;
        private bool no_data;
        private IList<List_PACS> list_s;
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
        public IList<List_PACS> listPACs
        {
            get { return list_s; }
            set
            {
                SetProperty(ref list_s, value);
            }
        }
        public ICommand BackCommand { get; set; }
        public ICommand DetailCommand { get; set; }
        public XQuangViewModel()
        {
            // InitList is async void, so the constructor returns before loading ends. Any
            // exception thrown after its first await is not caught here.
            InitList();
            BackCommand = new Command(async () =>
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PopAsync();
            });

            DetailCommand = new Command<object>(async (e) => {
                // Connectivity is checked again at tap time, separately from the check made during
                // loading.
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK", null, null, default);
                }
                else
                {
                    if (e is List_PACS item)
                    {
                        await Launcher.OpenAsync(new Uri(item.Link_Xem_Film));
                    }
                }
            });
        }
        private async void InitList()
        {
            // Without internet the method returns before touching Data or No_Data, so both stay
            // false and neither state shows.
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK", null, null, default);
                return;
            }
            Data = false;
            No_Data = false;
            historyVisitService = new HistoryVisitService();
            listPACs = new List<List_PACS>();
            var list_data = new List<List_PACS>();
            var list_history_visit = await historyVisitService.GetItems_History_Visit_By_Group_View_Code_Async("XRAY-PACS");
            if (list_history_visit != null && list_history_visit.Count > 0)
            {
                // One visit can yield zero or several rows, one per result string. Visits with no
                // results add nothing.
                for (var dem = 0; dem < list_history_visit.Count; dem++)
                {
                    var lavr_dich_vu = await historyVisitService.GetPacsResult(list_history_visit[dem].ID);
                    if(lavr_dich_vu != null && lavr_dich_vu.Count > 0)
                    {
                        foreach (var i in lavr_dich_vu)
                        {
                            var item_convert = JsonConvert.DeserializeObject<GetPacsResult>(i);
                            list_data.Add(new List_PACS { 
                                Link_Xem_Film = item_convert.Url,
                                Nhan_Dinh = item_convert.Conclude,
                                Ket_Qua = item_convert.Normal == "true" ? "Bình Thường" : "Bất Thường",
                                Ket_Qua_Chan_Doan = item_convert.Symptoms,
                                Ten_Dich_Vu = list_history_visit[dem].ServicesName,
                                Bac_Si_Thuc_Hien = list_history_visit[dem].Doctor_PerformedID
                            });
                        }
                    }
                }
                listPACs = list_data;
                // Data becomes true whenever visits were returned, even if none had results and
                // the list is empty.
                Data = true;
            } else
            {
                No_Data = true;
            }

        }
        /// <summary>
        /// One row per PACS result. The film link, assessment and symptoms come from the result,
        /// and the service name and doctor come from its visit.
        /// </summary>
        public class List_PACS
        {
            public string Ten_Dich_Vu { get; set; }
            public string Ket_Qua { get; set; }
            public string Bac_Si_Thuc_Hien { get; set; }
            public string Ket_Qua_Chan_Doan { get; set; }
            public string Nhan_Dinh { get; set; }
            public string Loi_Khuyen { get; set; }
            public string Link_Xem_Film { get; set; }
        }
    }
}
