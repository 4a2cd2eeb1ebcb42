/*
 * Builds the page's controls, then binds a new view model as its data source.
 */
namespace HealthCare.Views.MedicalSpecialist;

public partial class NoiView : ContentPage
{
    public NoiView()
    {
        InitializeComponent();
        BindingContext = new ViewModels.MedicalSpecialist.NoiViewModel();
    }
}
