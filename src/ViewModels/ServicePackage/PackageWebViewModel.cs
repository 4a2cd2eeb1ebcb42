/*
 * Holds the heading and content for the package web page, plus a back command that pops the
 * current page; both values are set once at construction.
 */
using System.Windows.Input;

namespace HealthCare.ViewModels.ServicePackage
{
    public class PackageWebViewModel : BaseViewModel
    {
        private string thongtingoikham;
        private string tieude;

        public string Thong_Tin_Goi_Kham
        {
            get { return thongtingoikham; }
            set
            {
                SetProperty(ref thongtingoikham, value);
            }
        }

        public string Tieu_De
        {
            get { return tieude; }
            set
            {
                SetProperty(ref tieude, value);
            }
        }

        public ICommand BackCommand { get; set; }

        /// <summary>
        /// webview becomes the package information text and title the heading; setting them through
        /// the properties raises change notifications.
        /// </summary>
        public PackageWebViewModel(string webview, string title) 

        {
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });

            Tieu_De = title;
            Thong_Tin_Goi_Kham = webview;
        }
    }
}
