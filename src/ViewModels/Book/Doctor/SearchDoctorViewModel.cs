/*
 * Backs a screen with two navigation commands: SearchDoctorCommand pushes a new ListDoctorView
 * onto the main page's navigation stack, and BackCommand pops the current page.
 */
using System;
using System.Windows.Input;
using HealthCare.Views.Book.Doctor;

namespace HealthCare.ViewModels.Book.Doctor
{
    public class SearchDoctorViewModel : BaseViewModel
    {
        public ICommand SearchDoctorCommand { get; set; }
        public ICommand BackCommand { get; set; }
        public SearchDoctorViewModel()
        {
            SearchDoctorCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PushAsync(new ListDoctorView());
            });
            BackCommand = new Command(async () =>
            {
                await Application.Current.MainPage.Navigation.PopAsync();
            });
        }

    }
}
