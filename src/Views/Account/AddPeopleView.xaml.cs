/*
 * Page bound to an AddPeopleViewModel for one patient id, whose Init reruns with that id each time
 * the page appears.
 */
using HealthCare.ViewModels.Account;

namespace HealthCare.Views.Account;

public partial class AddPeopleView : ContentPage
{
	AddPeopleViewModel viewModel;

	string Id_patient { get; set; }

	public AddPeopleView(string id_patient)
	{
		InitializeComponent();
		this.Id_patient = id_patient;
		// Kept in a field so OnAppearing calls Init on this same bound instance.
		BindingContext = viewModel = new AddPeopleViewModel(id_patient);
	}

	protected override async void OnAppearing()
	{
		base.OnAppearing();
	    await viewModel.Init(Id_patient);
	}
}
