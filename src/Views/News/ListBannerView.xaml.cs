namespace HealthCare.Views.News;

using HealthCare.ViewModels.News;

public partial class ListBannerView : ContentPage
{
    public ListBannerView()
    {
        InitializeComponent();
        // The view model loads the groups and news itself when it is created.
        BindingContext = new ListBannerViewModel();
    }
}
