/*
 * Page binding a new XetNghiemViewModel built from visit_code, passed unchanged.
 */
using HealthCare.ViewModels.FileUser;

namespace HealthCare.Views.FileUser;

public partial class XetNghiemView : ContentPage
{
	public XetNghiemView(string visit_code)
	{
		InitializeComponent();
		BindingContext = new XetNghiemViewModel(visit_code);
	}
}
