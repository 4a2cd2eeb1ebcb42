/*
 * Prepares one SieuAm_Group for a detail page: a title built from Muc_Kham and Tinh_Trang, the
 * Chan_Doan text, the content text, and images decoded from base64 strings. All of this happens
 * synchronously in the constructor from the passed object, with no service or network call.
 */
using HealthCare.Models;
using HealthCare.Services.HistoryVisit;
using HealthCare.Views.FileUser;
using Newtonsoft.Json;
using System.Windows.Input;
using Command = Microsoft.Maui.Controls.Command;

namespace HealthCare.ViewModels.FileUser
{
    public class SieuAmDetailViewModel : BaseViewModel
    {
        #region Constructor
        private string chandoan;
        private IList<byte[]> img;
        private string content;
        private string title;

        public string Chan_Doan { get => chandoan; set { SetProperty(ref chandoan, value); } }
        public IList<byte[]> List_IMG { get => img; set { SetProperty(ref img, value); } }
        public string Content { get => content; set { SetProperty(ref content, value); } }
        public string Title { get => title; set { SetProperty(ref title, value); } }

        #endregion
        #region Command
        public ICommand BackCommand { get; set; }
        #endregion

        public SieuAmDetailViewModel(SieuAmViewModel.SieuAm_Group data)
        {
            InitList(data);
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
        }

        #region Method

        private void InitList(SieuAmViewModel.SieuAm_Group data)
        {
            var lst = new List<byte[]>();
            List_IMG = new List<byte[]>();
            // The two parts are joined with a space, e.g. "A" and "B" give "A B". A null part
            // contributes an empty string.
            Title = data.Muc_Kham + " " + data.Tinh_Trang;
            Chan_Doan = data.Chan_Doan;
            if (data.List_IMG != null && data.List_IMG.Count > 0)
            {
                foreach (var item in data.List_IMG)
                {
                    // Empty entries are skipped. Only the text after the first comma is decoded,
                    // and invalid base64 throws out of the constructor.
                    if (!string.IsNullOrEmpty(item))
                    {
                        var index = item.IndexOf(",");
                        var con = item.Substring(index + 1);
                        lst.Add(Convert.FromBase64String(con));
                    }

                }
                List_IMG = lst;
            }
            
            // An empty or null Content leaves the property at its default null.
            if (!string.IsNullOrEmpty(data.Content))
            {
                Content = data.Content;
            }

        }
        #endregion

    }
}
