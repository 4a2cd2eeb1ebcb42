/*
 * Prepares the detail screen for one examination package. It copies the name, image and
 * information text from the selected list item, then fetches the package's banners from the sale
 * service and decodes each one into image bytes. Load and Data serve as busy and ready flags while
 * the fetch runs. The back command pops the page, and the web command opens a modal page with the
 * information text and name. Without internet access nothing is loaded and only a snackbar is
 * shown.
 */
using CommunityToolkit.Maui.Alerts;
using HealthCare.Services.PackageSale;
using HealthCare.Views.ServicePackage;
using Microsoft.Maui.Networking;
using Newtonsoft.Json;
using System.Windows.Input;

namespace HealthCare.ViewModels.ServicePackage
{
    public class ServicePackageDetailViewModel : BaseViewModel
    {
        private PakageSaleService saleService = new PakageSaleService();
        private bool load;
        private bool data;
        private byte[] hinh_anh;
        private string ten_goi_kham;
        private string thongtingoikham;
        private bool co_thong_tin;
        private IList<List_IMG_Byte> list_hinhanhgoikham;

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

        public byte[] Hinh_Anh
        {
            get { return hinh_anh; }
            set
            {
                SetProperty(ref hinh_anh, value);
            }
        }

        public string Ten_Goi_Kham
        {
            get { return ten_goi_kham; }
            set
            {
                SetProperty(ref ten_goi_kham, value);
            }
        }

        public string Thong_Tin_Goi_Kham
        {
            get { return thongtingoikham; }
            set
            {
                SetProperty(ref thongtingoikham, value);
            }
        }

        public bool Co_Thong_Tin
        {
            get { return co_thong_tin; }
            set
            {
                SetProperty(ref co_thong_tin, value);
            }
        }
        public IList<List_IMG_Byte> List_Hinh_Anh_Goi_Kham
        {
            get { return list_hinhanhgoikham; }
            set
            {
                SetProperty(ref list_hinhanhgoikham, value);
            }
        }

        public ICommand BackCommand { get; set; }

        public ICommand WebviewCommand { get; set; }

        /// <summary>
        /// Init is not awaited, so the commands are assigned while the banner fetch may still be
        /// pending; the properties fill in later through change notifications.
        /// </summary>
        public ServicePackageDetailViewModel(ServicePackageViewModel.List_Goi_Kham data)
        {
            Init(data);
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });

            WebviewCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PushModalAsync(new PackageWebView(Thong_Tin_Goi_Kham, Ten_Goi_Kham));
            });
        }

        /// <summary>
        /// Runs only when the device reports internet access; the flags are reset first so the view
        /// sits in the loading state until the banners are processed.
        /// </summary>
        public async void Init(ServicePackageViewModel.List_Goi_Kham data)
        {

            if (Connectivity.Current.NetworkAccess == NetworkAccess.Internet)
            {
                Load = true;
                Data = false;
                Co_Thong_Tin = false;
                // The bound list is emptied first, and decoded images are gathered in a separate
                // list that is published in one assignment, which raises a single notification.
                List_Hinh_Anh_Goi_Kham = new List<List_IMG_Byte>();
                var list_hinh_anh_tam = new List<List_IMG_Byte>();

                Hinh_Anh = data.Hinh_Anh;
                Ten_Goi_Kham = data.Ten_Goi_Kham;
                Thong_Tin_Goi_Kham = data.Thong_Tin_Goi_Kham;

                Co_Thong_Tin = !string.IsNullOrEmpty(data.Thong_Tin_Goi_Kham);

                
                var res = await saleService.GetPackageSaleBannerByPackageSaleId(data.Id.ToString());
                if (res != null)
                {
                    foreach (var banner in res)
                    {
                        var images = JsonConvert.DeserializeObject<Models.PackageSaleDetail>(banner);
                        if (!string.IsNullOrEmpty(images.Content))
                        {
                            // Everything after the first comma is decoded as base64, for example
                            // "data:image/png;base64,abcd" yields "abcd"; with no comma, IndexOf
                            // returns -1 and the whole string is used.
                            var vitriPhaySlash = images.Content.IndexOf(",");
                            var base64String = images.Content.Substring(vitriPhaySlash + 1);
                            list_hinh_anh_tam.Add(new List_IMG_Byte { img = Convert.FromBase64String(base64String) });
                        }
                    }
                    List_Hinh_Anh_Goi_Kham = list_hinh_anh_tam;
                }
                // Without banners (res is null) the package is still shown, with no banner images.
                Load = false;
                // Data becomes true once the text fields are set and any banners are decoded.
                Data = true;

            }
            else
            {
                // The message asks the user to connect to the network; Load and Data are left
                // unchanged.
                await Application.Current.MainPage.DisplaySnackbar(
                        "Vui lòng kết nối mạng"
                    );
            }
        }


        /// <summary>
        /// Holds the raw bytes of one decoded banner image.
        /// </summary>
        public class List_IMG_Byte
        {
            public byte[] img { get; set; }
        }
        
    }
}
