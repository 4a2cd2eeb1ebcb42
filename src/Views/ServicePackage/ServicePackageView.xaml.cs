namespace HealthCare.Views.ServicePackage;

using HealthCare.ViewModels.ServicePackage;

public partial class ServicePackageView : ContentPage
{
    public ServicePackageView()
    {
        InitializeComponent();
        // The view model loads the package list itself when it is created.
        BindingContext = new ServicePackageViewModel();
    }
}
