/*
 * Page that builds its XAML layout and binds it to a new view model.
 */
using HealthCare.ViewModels.MedicalSpecialist;

namespace HealthCare.Views.MedicalSpecialist;

public partial class RangHamMatView : ContentPage
{
	public RangHamMatView()
	{
		InitializeComponent();
		// Each page instance creates its own view model, so no state is shared between pages.
		this.BindingContext = new RangHamMatViewModel();
	}
}
