
/*
 * Provides a back command that pops one page from the main page's navigation stack.
 */
namespace HealthCare.ViewModels.MedicalSpecialist
{
    public class MatViewModel : BaseViewModel
    {
        public System.Windows.Input.ICommand BackCommand { get; set; }

        public MatViewModel()
        {
            // Command does not await this async lambda.
            BackCommand = new Command(async () => await Application.Current.MainPage.Navigation.PopAsync());
        }
    }
}
