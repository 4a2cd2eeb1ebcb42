namespace HealthCare.Views.Login;

using HealthCare.ViewModels.Login;

public partial class RegisterView : ContentPage
{
    /// <summary>
    /// The two flags pick the step the page opens on (phone entry for (false, true)).
    /// </summary>
    public RegisterView(bool nhapotp, bool nhapinfo)
    {
        InitializeComponent();
        BindingContext = new RegisterViewModel(nhapotp, nhapinfo);
    }
}
