/*
 * Page displaying one PACS list item, bound to a detail view model built from that item.
 */
using HealthCare.ViewModels.FileUser;

namespace HealthCare.Views.FileUser;

public partial class XQuangDetailView : ContentPage
{
	public XQuangDetailView(XQuangViewModel.List_PACS item)
	{
		InitializeComponent();
        BindingContext = new XQuangDetailViewModel(item);
	}
}
