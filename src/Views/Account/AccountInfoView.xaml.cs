/*
 * Code-behind for the account info page: loads its XAML layout and binds it to a new view model.
 */
namespace HealthCare.Views.Account;

using HealthCare.ViewModels.Account;
using Microsoft.Maui;
using Microsoft.Maui.Controls;
using Microsoft.Maui.Controls.Xaml;
using System.Diagnostics.CodeAnalysis;

public partial class AccountInfoView : ContentPage
{
    public AccountInfoView()
    {
        InitializeComponent();
        // Each page instance creates its own view model.
        BindingContext = new AccountInfoViewModel();
    }
}
