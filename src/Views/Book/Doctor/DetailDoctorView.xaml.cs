/*
 * Page binding a new DetailDoctorViewModel built from the given List_Bac_Si doctor entry, passed
 * unchanged.
 */
using HealthCare.ViewModels.Book.Doctor;

namespace HealthCare.Views.Book.Doctor;

public partial class DetailDoctorView : ContentPage
{
    public DetailDoctorView(ListDoctorViewModel.List_Bac_Si data)
    {
        InitializeComponent();
        BindingContext = new DetailDoctorViewModel(data);
    }
}
