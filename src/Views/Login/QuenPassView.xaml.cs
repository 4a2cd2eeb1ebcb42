/*
 * Page whose constructor creates and binds a new, argument-free QuenPassViewModel.
 */
namespace HealthCare.Views.Login;

using HealthCare.ViewModels.Login;

public partial class QuenPassView : ContentPage
{
    public QuenPassView()
    {
        InitializeComponent();
        BindingContext = new QuenPassViewModel();
    }
}
