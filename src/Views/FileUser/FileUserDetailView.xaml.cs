/*
 * Passes visit_code, id_visit, url and header unchanged, in order, to a new
 * FileUserDetailViewModel bound as context.
 */
using HealthCare.ViewModels.FileUser;

namespace HealthCare.Views.FileUser;

public partial class FileUserDetailView : ContentPage
{
	public FileUserDetailView(string visit_code, string id_visit, string url, string header)
	{
		InitializeComponent();
		BindingContext = new FileUserDetailViewModel(visit_code, id_visit, url, header);
	}
}
