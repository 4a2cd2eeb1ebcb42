/*
 * Page binding a new DrugsDetailViewModel built from the id string, passed unchanged.
 */
using HealthCare.ViewModels.Account;

namespace HealthCare.Views.Account;

public partial class DrugsDetailView : ContentPage
{
    public DrugsDetailView(string id)
    {
        InitializeComponent();
        BindingContext = new DrugsDetailViewModel(id);
    }
}
