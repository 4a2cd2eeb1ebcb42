/*
 * Holds one banner's content for a detail page: the string given to the constructor is copied into
 * Content, and a back command pops the page off the main page's navigation stack.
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
    public class BannerViewModel : BaseViewModel
    {

        #region property
        private string content;
        public string Content
        {
            get { return content; }
            set { SetProperty(ref content, value); }
        }


        #endregion

        #region command
        public ICommand BackCommand { get; set; }

        private string Link { get; set; }
        #endregion

        public BannerViewModel(string link)
        {
            Link = link;
            InitList();
            BackCommand = new Command(async () => {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
        }

        /// <summary>
        /// Does no fetching or parsing, so Content ends up equal to the string passed to the
        /// constructor, unchanged.
        /// </summary>
        public void InitList()
        {
            Content = Link;
        }
    }
}
