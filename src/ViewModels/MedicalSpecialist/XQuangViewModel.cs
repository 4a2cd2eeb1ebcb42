
/*
 * Provides a back command that pops the top page from the main page's navigation stack.
 */
namespace HealthCare.ViewModels.MedicalSpecialist
{
    public class XQuangViewModel : BaseViewModel
    {
        public System.Windows.Input.ICommand BackCommand { get; set; }

        public XQuangViewModel()
        {
            // The pop may still be running when the command returns.
            BackCommand = new Command(async () => await Application.Current.MainPage.Navigation.PopAsync());
        }
    }
}
