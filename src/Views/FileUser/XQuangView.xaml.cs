/*
 * Page whose constructor creates and binds a new XQuangViewModel.
 */
using HealthCare.ViewModels.FileUser;

namespace HealthCare.Views.FileUser;

public partial class XQuangView : ContentPage
{
	public XQuangView()
	{
		InitializeComponent();
		BindingContext = new XQuangViewModel();
	}
}
