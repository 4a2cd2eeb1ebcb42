/*
 * Loads the page layout, then binds it to a new view model.
 */
using HealthCare.ViewModels.MedicalSpecialist;
namespace HealthCare.Views.MedicalSpecialist;

public partial class DaLieuView : ContentPage
{
	public DaLieuView()
	{
		InitializeComponent();
        // Each page instance gets its own unshared view model.
        BindingContext = new DaLieuViewModel();
    }
}
