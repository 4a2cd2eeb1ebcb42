/*
 * Passes the doctor entry, ngay_kham, gio_kham and id_goi_kham unchanged, in that order, to a new
 * DetailBookDoctorViewModel bound as context.
 */
using HealthCare.ViewModels.Book.Doctor;

namespace HealthCare.Views.Book.Doctor;

public partial class DetailBookDoctorView : ContentPage
{
    public DetailBookDoctorView(ListDoctorViewModel.List_Bac_Si data, string ngay_kham, string gio_kham, int id_goi_kham)
    {
        InitializeComponent();
        BindingContext = new DetailBookDoctorViewModel(data, ngay_kham, gio_kham, id_goi_kham);
    }
}
