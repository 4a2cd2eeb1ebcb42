/*
 * Loads news groups and banners from NewsService for a list page and filters the banners by group.
 * On construction InitList checks internet access, deserializes each group and news JSON string,
 * and publishes them as List_Group and List_Banner, flipping Load and Data around the banner
 * fetch. Tapping a group runs Search_New, which fetches all news again and keeps that group's
 * items; tapping a banner pushes a BannerView with its Content.
 */
using CommunityToolkit.Maui.Alerts;
using CommunityToolkit.Maui.Core;
using HealthCare.Models;
using Microsoft.Maui.Controls;
using Microsoft.Maui.Networking;
using System.Windows.Input;
using Newtonsoft.Json;
using HealthCare.Services.News;
using HealthCare.ViewModels.Main;
using HealthCare.Views.News;

namespace HealthCare.ViewModels.News
{
    public class ListBannerViewModel : BaseViewModel
    {
        NewsService newsService = new NewsService();
        #region Item
        /// <summary>
        /// Minimal picker row: ID is what Search_New filters on and Name is what is displayed.
        /// </summary>
        public class Group
        {

            public int ID { get; set; }
            public string Name { get; set; }
        }
      
        #endregion

        #region property
        /// <summary>
        /// Load is true while banners are fetched and Data is true once List_Banner holds the
        /// results; every update sets the two to opposite values.
        /// </summary>
        private bool load;
        private bool data;
        /// <summary>
        /// Holds the banner image decoded for the row being built, or null when that row has no
        /// icon.
        /// </summary>
        private byte[] icon_banner;
        private IList<Group> list_group;
        private IList<Main2ViewModel.Banner> _list_banner;
        public IList<Group> List_Group
        {
            get => list_group;
            set
            {
                SetProperty(ref list_group, value);
            }
        }

        public IList<Main2ViewModel.Banner> List_Banner
        {
            get => _list_banner;
            set
            {
                SetProperty(ref _list_banner, value);
            }
        }

        public bool Load
        {
            get { return load; }
            set
            {
                SetProperty(ref load, value);
            }
        }

        public bool Data
        {
            get { return data; }
            set
            {
                SetProperty(ref data, value);
            }
        }

        public byte[] Icon_Banner
        {
            get { return icon_banner; }
            set { SetProperty(ref icon_banner, value); }
        }

        #endregion

        #region command
        public ICommand BackCommand { get; set; }
        public ICommand GroupCommand { get; set; }
        public ICommand DetailBannerCommand { get; set; }
        #endregion

        public ListBannerViewModel()
        {
            // InitList is async void and is not awaited, so the constructor can return before the
            // lists are filled.
            InitList();
            BackCommand = new Command(async () => {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
            // Anything that is not a Banner is ignored; otherwise its Content string is handed to
            // the new BannerView.
            DetailBannerCommand = new Command<object>(async (e) => {
                var item = e as Main2ViewModel.Banner;
                if (item != null)
                {
                    await Application.Current.MainPage.Navigation.PushAsync(new BannerView(item.Content));
                }
            });

            GroupCommand = new Command<object>(async (e) => {
                var item = e as Group;
                Search_New(item.ID);
            });
        }

        /// <summary>
        /// Each service call yields one JSON string per record. Rows are collected in local lists
        /// and assigned to the bound properties in one step, so the view sees the empty list and
        /// then the full one, never a half-built list.
        /// </summary>
        public async void InitList()
        {
            if (Connectivity.Current.NetworkAccess == NetworkAccess.Internet)
            {
                List_Group = new List<Group>();
                List<Group> list_group_tam = new List<Group>();
                var list_group_json = await newsService.GetTableEventGroup_MB();
                foreach (string valueJSON in list_group_json)
                {
                    var obj1 = JsonConvert.DeserializeObject<EventGroup>(valueJSON);
                    
                    list_group_tam.Add(new Group()
                    {
                        ID = obj1.ID,
                        Name = obj1.Name,
                    }
                   );
                }
                List_Group = list_group_tam;
                // The loading flags cover only the banner fetch; the group fetch above runs with
                // them unchanged.
                Load = true;
                Data = false;
                List_Banner = new List<Main2ViewModel.Banner>();
                var list_news = await newsService.GetTableEventNewInfo_MB();
                List<Main2ViewModel.Banner> list_banner_tam = new List<Main2ViewModel.Banner>();
                foreach (string valueJSON in list_news)
                {
                    var obj = JsonConvert.DeserializeObject<EventNewInfo>(valueJSON);
                    // An item with no icon clears Icon_Banner, so it is shown without an image.
                    if (!string.IsNullOrEmpty(obj.Icon))
                    {
                        // Drops everything up to the first comma, such as a data-URI header: for
                        // "data:image/png;base64,<payload>" the comma is at index 21, so decoding
                        // starts at index 22 with the payload. With no comma IndexOf gives -1 and
                        // the whole string is decoded.
                        int index = obj.Icon.IndexOf(",");
                        var hinhanh = obj.Icon.Substring(index + 1);
                        Icon_Banner = Convert.FromBase64String(hinhanh);
                    }
                    else
                    {
                        Icon_Banner = null;
                    }
                    // Ngay_Tao is ActiveDate reformatted as day/month/four-digit year, or an empty
                    // string when ActiveDate is missing.
                    list_banner_tam.Add(new Main2ViewModel.Banner
                    {

                        Id = obj.ID,
                        Content = obj.Content,
                        Hinh_Anh = Icon_Banner,
                        Title = obj.Title,
                        Ngay_Tao = !string.IsNullOrEmpty(obj.ActiveDate) ? DateTime.Parse(obj.ActiveDate).ToString("dd/MM/yyyy") : ""
                    }
                    );
                }
                List_Banner = list_banner_tam;
                Load = false;
                Data = true;


            }
            else
            {
                // With no internet only a snackbar is shown; List_Group and List_Banner keep their
                // previous values, which are null on the first load.
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }
        }

        /// <summary>
        /// Makes no connectivity check, fetches the whole news list again and filters it here by
        /// EventGroupID; the group list is left as it is.
        /// </summary>
        public async void Search_New(int id)
        {
            Load = true;
            Data = false;
            // Cleared first so the previous group's banners disappear while the new ones load.
            List_Banner = new List<Main2ViewModel.Banner>();
            var list_news = await newsService.GetTableEventNewInfo_MB();
            List<Main2ViewModel.Banner> list_banner_tam = new List<Main2ViewModel.Banner>();
            foreach (string valueJSON in list_news)
            {
                var obj = JsonConvert.DeserializeObject<EventNewInfo>(valueJSON);
                if(obj.EventGroupID == id)
                {
                    // As in InitList, an item without an icon is shown without an image.
                    if (!string.IsNullOrEmpty(obj.Icon))
                    {
                        int index = obj.Icon.IndexOf(",");
                        var hinhanh = obj.Icon.Substring(index + 1);
                        Icon_Banner = Convert.FromBase64String(hinhanh);
                    }
                    else
                    {
                        Icon_Banner = null;
                    }
                    list_banner_tam.Add(new Main2ViewModel.Banner
                    {

                        Id = obj.ID,
                        Content = obj.Content,
                        Hinh_Anh = Icon_Banner,
                        Title = obj.Title,
                        Ngay_Tao = !string.IsNullOrEmpty(obj.ActiveDate) ? DateTime.Parse(obj.ActiveDate).ToString("dd/MM/yyyy") : ""
                    }
                    );
                }
               
            }
            List_Banner = list_banner_tam;
            Load = false;
            Data = true;

        }
    }
}
