/*
 * Page code-behind that loads its XAML, then binds a new view model.
 */
using HealthCare.ViewModels.Account;

namespace HealthCare.Views.Account;

public partial class PopupAddPeopleView : ContentPage
{
    public PopupAddPeopleView()
    {
        InitializeComponent();
        // Each page instance gets its own view model.
        BindingContext = new PopupAddPeopleViewModel();
    }
}
