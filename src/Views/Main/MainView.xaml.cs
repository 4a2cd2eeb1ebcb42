/*
 * Builds the main page's XAML controls, then binds them to a new MainViewModel.
 */
using HealthCare.ViewModels.Main;

namespace HealthCare.Views.Main;

public partial class MainView : ContentPage
{
	public MainView()
	{
		InitializeComponent();
        BindingContext = new MainViewModel();
	}
}
