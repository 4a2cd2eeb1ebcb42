/*
 * Page whose constructor creates and binds a new, argument-free HotlineViewModel.
 */
namespace HealthCare.Views.Hotline;

using HealthCare.ViewModels.Hotline;

public partial class HotlineView : ContentPage
{
    public HotlineView()
    {
        InitializeComponent();
        BindingContext = new HotlineViewModel();
    }
}
