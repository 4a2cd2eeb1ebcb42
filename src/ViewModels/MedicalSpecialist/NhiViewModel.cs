
/*
 * Gives its page a back command popping the top entry of the main page's navigation stack.
 */
namespace HealthCare.ViewModels.MedicalSpecialist
{
    public class NhiViewModel : BaseViewModel
    {
        public System.Windows.Input.ICommand BackCommand { get; set; }

        public NhiViewModel()
        {
            // The async lambda runs without Command awaiting it.
            BackCommand = new Command(async () => await Application.Current.MainPage.Navigation.PopAsync());
        }
    }
}
