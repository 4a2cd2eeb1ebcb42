namespace HealthCare.Views.Account;

using HealthCare.ViewModels.Account;

public partial class ChangePassView : ContentPage
{
    /// <summary>
    /// The account menu passes true (Back pops); first-login activation passes false (no way back,
    /// a relogin follows the change).
    /// </summary>
    public ChangePassView(bool firstlog)
    {
        InitializeComponent();
        BindingContext = new ChangePassViewModel(firstlog);
    }
}
