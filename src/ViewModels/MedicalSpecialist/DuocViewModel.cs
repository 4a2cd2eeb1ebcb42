
/*
 * Supplies a back command that removes the top page from the main page's navigation stack.
 */
namespace HealthCare.ViewModels.MedicalSpecialist
{
    public class DuocViewModel : BaseViewModel
    {
        public System.Windows.Input.ICommand BackCommand { get; set; }

        public DuocViewModel()
        {
            // The command returns before PopAsync completes.
            BackCommand = new Command(async () => await Application.Current.MainPage.Navigation.PopAsync());
        }
    }
}
