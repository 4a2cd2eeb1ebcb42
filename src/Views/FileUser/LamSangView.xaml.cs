using HealthCare.ViewModels.FileUser;

namespace HealthCare.Views.FileUser;

public partial class LamSangView : ContentPage
{
	public LamSangView()
	{
		InitializeComponent();
		BindingContext = new LamSangViewModel();
	}

	protected override async void OnAppearing()
	{
		base.OnAppearing();
		// The view model does not load by itself.
		await ((LamSangViewModel)BindingContext).InitList();
	}
}
