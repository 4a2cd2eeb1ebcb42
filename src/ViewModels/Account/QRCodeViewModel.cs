/*
 * View model whose only command pops the current page off the main page's navigation stack and
 * returns to the previous screen.
 */
using HealthCare.Services.Account;
using Newtonsoft.Json;
using System;
using System.Windows.Input;

namespace HealthCare.ViewModels.Account
{
    public class QRCodeViewModel : BaseViewModel
    {
        public ICommand BackCommand { get; private set; }
        public QRCodeViewModel()
        {
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
        }
    }
}
