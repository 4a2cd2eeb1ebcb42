/*
 * MAUI page code-behind that loads its XAML and binds a new NhiViewModel.
 */
using HealthCare.ViewModels;
using HealthCare.ViewModels.MedicalSpecialist;
using Microsoft.Maui.Controls;

namespace HealthCare.Views.MedicalSpecialist;

public partial class NhiView : ContentPage
{
	public NhiView()
	{
		InitializeComponent();
		// Each page instance gets its own view model.
		this.BindingContext = new NhiViewModel();
	}
}
