/*
 * Page binds to its own view model and reloads that model's list each time it appears.
 */
using HealthCare.ViewModels.Account;

namespace HealthCare.Views.Account;

public partial class AccountView : ContentPage
{
    AccountViewModel viewModel;
    public AccountView()
	{
		InitializeComponent();
		// Field keeps the bound instance for OnAppearing.
		BindingContext = viewModel = new AccountViewModel();
	}
    protected override async void OnAppearing()
    {
        base.OnAppearing();
        await viewModel.InitList();
    }

}
