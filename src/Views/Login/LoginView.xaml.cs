namespace HealthCare.Views.Login;

using HealthCare.ViewModels.Login;

public partial class LoginView : ContentPage
{
    public LoginView()
    {
        InitializeComponent();
        // The view model checks the saved session itself when it is created.
        BindingContext = new LoginViewModel();
    }
}
