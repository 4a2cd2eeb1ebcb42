using HealthCare.ViewModels.Book.Doctor;

namespace HealthCare.Views.Book.Doctor;

public partial class ListDoctorView : ContentPage
{
    public ListDoctorView()
    {
        InitializeComponent();
        // The view model starts loading the specialties and doctors itself.
        BindingContext = new ListDoctorViewModel();
    }
}
