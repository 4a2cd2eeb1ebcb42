/*
 * Loads the sale packages from PakageSaleService for a list page and opens a detail page for a
 * chosen one. The constructor starts InitList, which, when internet access is available,
 * deserializes each returned JSON string into a PackageSaleModel, turns it into a List_Goi_Kham
 * row with decoded image bytes and a formatted price, and publishes the rows as List_GK. Load and
 * Data are set to opposite values around the fetch so the page can show a loading state and then
 * the list.
 */
using System.ComponentModel;
using Microsoft.Maui.Networking;
using System.Windows.Input;
using HealthCare.Views.ServicePackage;
using CommunityToolkit.Maui.Alerts;
using CommunityToolkit.Maui.Core;
using Newtonsoft.Json;
using Microsoft.Maui.Controls;
using HealthCare.Services.PackageSale;
using HealthCare.Models;

namespace HealthCare.ViewModels.ServicePackage
{
    public class ServicePackageViewModel : BaseViewModel
    {
        #region Item
        /// <summary>
        /// Display row built from one PackageSaleModel; the whole row is handed to
        /// ServicePackageViewDetail when it is tapped, and anything that is not such a row is
        /// ignored.
        /// </summary>
        public class List_Goi_Kham
        {
            public int Id { get; set; }
            public string Ten_Goi_Kham { get; set; }
            public byte[] Hinh_Anh { get; set; }

            public string Gia { get; set; }
            public string Thong_Tin_Goi_Kham { get; set; }
        }
            #endregion

            #region property
        private bool load;
        private bool data;
        private IList<List_Goi_Kham> list_gk;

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

        public IList<List_Goi_Kham> List_GK
        {
            get => list_gk;
            set
            {
                SetProperty(ref list_gk, value);
            }
        }


        #endregion

        #region command
        public ICommand BackCommand { get; set; }
        public ICommand DetailCommand { get; set; }
        private PakageSaleService saleService = new PakageSaleService();
        #endregion

        public ServicePackageViewModel()
        {
            InitList();
            BackCommand = new Command(async () => {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
            DetailCommand = new Command<object>(async (e) => {
                var item = e as List_Goi_Kham;
                if (item != null)
                {
                    await Application.Current.MainPage.Navigation.PushAsync(new ServicePackageViewDetail(item));
                }
            });
        }

        private async void InitList()
        {
            if (Connectivity.Current.NetworkAccess == NetworkAccess.Internet)
            {
                Load = true;
                Data = false;
                List_GK = new List<List_Goi_Kham>();
                List<List_Goi_Kham> list_gk_tam = new List<List_Goi_Kham>();

                // Replaces the instance made by the field initializer with a new one on each load.
                saleService = new PakageSaleService();
                var value = await saleService.GetPackageSaleList();
                // When the service returns null, no rows are published and the flags stay at Load
                // true and Data false.
                if (value != null)
                {
                    foreach (var valueJSON in value)
                    {
                        var obj1 = JsonConvert.DeserializeObject<PackageSaleModel>(valueJSON);
                        var hinhanh = "";
                        if (!string.IsNullOrEmpty(obj1.Icon))
                        {
                            // Keeps the text after the first comma, dropping a header such as
                            // "data:image/png;base64,"; an icon without a comma is kept whole
                            // because IndexOf returns -1. When Icon is missing, hinhanh stays
                            // empty.
                            int index = obj1.Icon.IndexOf(",");
                            hinhanh = obj1.Icon.Substring(index + 1);
                        }
                        // Gia is PriceSale parsed as an int and formatted with group separators
                        // and no decimals under the current culture, so "1500000" becomes
                        // "1,500,000" where the separator is a comma; a missing price shows "0".
                        list_gk_tam.Add(new List_Goi_Kham
                        {
                            Gia = !string.IsNullOrEmpty(obj1.PriceSale) ? int.Parse(obj1.PriceSale).ToString("N0") : "0",
                            Ten_Goi_Kham = obj1.Title,
                            Id = obj1.ID,
                            Hinh_Anh = Convert.FromBase64String(hinhanh),
                            Thong_Tin_Goi_Kham = obj1.Description
                        }
                        );
                    }
                    List_GK = list_gk_tam;
                    Load = false;
                    Data = true;
                }
                
            }
            else
            {
                // Without internet only a snackbar is shown and List_GK stays null, since InitList
                // runs only from the constructor.
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }
        }
    }
}
