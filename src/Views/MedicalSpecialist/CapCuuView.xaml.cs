/*
 * Page code-behind that loads its XAML layout, then binds a new CapCuuViewModel.
 */
using HealthCare.ViewModels.MedicalSpecialist;

namespace HealthCare.Views.MedicalSpecialist;

public partial class CapCuuView : ContentPage
{
	public CapCuuView()
	{
		InitializeComponent();
		BindingContext = new CapCuuViewModel();
	}
}
