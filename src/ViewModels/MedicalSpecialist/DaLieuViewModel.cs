
/*
 * Binds a back command that pops the current page off the main page's navigation stack.
 */
namespace HealthCare.ViewModels.MedicalSpecialist
{
    public class DaLieuViewModel : BaseViewModel
    {
        public System.Windows.Input.ICommand BackCommand { get; set; }

        public DaLieuViewModel()
        {
            // The async lambda is not awaited by Command itself.
            BackCommand = new Command(async () => await Application.Current.MainPage.Navigation.PopAsync());
        }
    }
}
