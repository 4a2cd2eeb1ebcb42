
/*
 * Supplies one back command that pops the top page off the main page's navigation stack.
 */
namespace HealthCare.ViewModels.MedicalSpecialist
{
    public class RangHamMatViewModel : BaseViewModel
    {
        public System.Windows.Input.ICommand BackCommand { get; set; }

        public RangHamMatViewModel()
        {
            // The command returns before PopAsync has finished.
            BackCommand = new Command(async () => await Application.Current.MainPage.Navigation.PopAsync());
        }
    }
}
