/*
 * Page binding a new SieuAmDetailViewModel built from the given SieuAm_Group, passed unchanged.
 */
using HealthCare.ViewModels.FileUser;

namespace HealthCare.Views.FileUser;

public partial class SieuAmDetailView : ContentPage
{
	public SieuAmDetailView(SieuAmViewModel.SieuAm_Group data)
	{
		InitializeComponent();
		BindingContext = new SieuAmDetailViewModel(data);
	}
}
