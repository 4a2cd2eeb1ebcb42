/*
 * Page code-behind that loads its XAML layout, then binds it to a fresh DienTimViewModel.
 */
using HealthCare.ViewModels.FileUser;

namespace HealthCare.Views.FileUser;

public partial class DienTimView : ContentPage
{
	public DienTimView()
	{
		InitializeComponent();
		BindingContext = new DienTimViewModel();
	}
}
