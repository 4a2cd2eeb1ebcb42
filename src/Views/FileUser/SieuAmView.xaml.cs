/*
 * Page whose constructor creates and binds a new SieuAmViewModel.
 */
using HealthCare.ViewModels.FileUser;

namespace HealthCare.Views.FileUser;

public partial class SieuAmView : ContentPage
{
	public SieuAmView()
	{
		InitializeComponent();
		BindingContext = new SieuAmViewModel();
	}
}
