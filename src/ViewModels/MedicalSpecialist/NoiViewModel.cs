
/*
 * Offers a back command that pops the current page from the main page's navigation stack.
 */
namespace HealthCare.ViewModels.MedicalSpecialist
{
    public class NoiViewModel : BaseViewModel
    {
        public System.Windows.Input.ICommand BackCommand { get; set; }

        public NoiViewModel()
        {
            // The command returns before the pop finishes.
            BackCommand = new Command(async () => await Application.Current.MainPage.Navigation.PopAsync());
        }
    }
}
