
/*
 * Holds a back command that removes the current page from the main page's navigation stack.
 */
namespace HealthCare.ViewModels.MedicalSpecialist
{
    public class XetNghjiemViewModel : BaseViewModel
    {
        public System.Windows.Input.ICommand BackCommand { get; set; }

        public XetNghjiemViewModel()
        {
            // The async lambda runs without Command awaiting it.
            BackCommand = new Command(async () => await Application.Current.MainPage.Navigation.PopAsync());
        }
    }
}
