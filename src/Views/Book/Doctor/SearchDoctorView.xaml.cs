/*
 * Page code-behind that builds its XAML controls, then binds them to a new doctor-search view
 * model.
 */
using HealthCare.ViewModels.Book.Doctor;

namespace HealthCare.Views.Book.Doctor;

public partial class SearchDoctorView : ContentPage
{
	private SearchDoctorViewModel viewModel;
	
	public SearchDoctorView()
	{
		InitializeComponent();
		BindingContext = viewModel = new SearchDoctorViewModel();
	}
}
