/*
 * Page whose constructor creates and binds a new FileUserViewModel.
 */
using HealthCare.ViewModels.FileUser;

namespace HealthCare.Views.FileUser;

public partial class FileUserView : ContentPage
{
	public FileUserView()
	{
		InitializeComponent();
		BindingContext = new FileUserViewModel();
	}
}
