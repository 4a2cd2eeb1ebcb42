/*
 * Provides only a back command for a notification detail page, and that command pops the
 * navigation stack all the way to its root page.
 */
using Microsoft.Maui.Controls;
using System.Windows.Input;
using HealthCare.Models;


namespace HealthCare.ViewModels.Notifications
{
    public class NotiDetailViewModel : BaseViewModel
    {

        public ICommand BackCommand { get; set; }

        public NotiDetailViewModel()
        {

            BackCommand = new Command(async () => {
                await Application.Current.MainPage.Navigation.PopToRootAsync();
            });

        }
    }
}
