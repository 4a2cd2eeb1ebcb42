/*
 * Page that builds its XAML layout, then binds a new TaiMuiHongViewModel.
 */
using HealthCare.ViewModels.MedicalSpecialist;

namespace HealthCare.Views.MedicalSpecialist;

public partial class TaiMuiHongView : ContentPage
{
	public TaiMuiHongView()
	{
		InitializeComponent();
		// Each page instance creates its own view model.
		BindingContext = new TaiMuiHongViewModel();
	}
}
