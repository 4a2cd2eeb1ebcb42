/*
 * Shows a content page whose XAML bindings read from a view model built from both constructor
 * strings.
 */
namespace HealthCare.Views.ServicePackage;

using HealthCare.ViewModels.ServicePackage;

public partial class PackageWebView : ContentPage
{
    public PackageWebView(string webview,string title)
    {
        InitializeComponent();
        BindingContext = new PackageWebViewModel(webview, title);
    }
}
