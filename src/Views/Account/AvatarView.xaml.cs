/*
 * Avatar page; its constructor creates and binds a new AvatarViewModel.
 */
using HealthCare.ViewModels.Account;

namespace HealthCare.Views.Account;

public partial class AvatarView : ContentPage
{
    public AvatarView()
    {
        InitializeComponent();
        BindingContext = new AvatarViewModel();
    }
}
