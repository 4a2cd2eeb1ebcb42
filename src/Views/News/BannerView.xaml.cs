namespace HealthCare.Views.News;

using HealthCare.ViewModels.News;

public partial class BannerView : ContentPage
{
    /// <summary>
    /// content is the news item's HTML, shown as is.
    /// </summary>
    public BannerView(string content)
    {
        InitializeComponent();
        BindingContext = new BannerViewModel(content);
    }
}
