/*
 * Page whose constructor creates and binds a new KetLuanViewModel.
 */
using HealthCare.ViewModels.FileUser;

namespace HealthCare.Views.FileUser;

public partial class KetLuanView : ContentPage
{
	public KetLuanView()
	{
		InitializeComponent();
		BindingContext = new KetLuanViewModel();
	}
}
