/*
 * Page whose constructor creates and binds its own argument-free DrugsViewModel.
 */
using HealthCare.ViewModels.Account;

namespace HealthCare.Views.Account;

public partial class DrugsView : ContentPage
{
    public DrugsView()
    {
        InitializeComponent();
        BindingContext = new DrugsViewModel();
    }
}
