/*
 * Displays a caller-supplied list of Medical_Card_Detail_Phieu_Thu records by binding the page to
 * a MedicalPhieuThuViewModel built from it.
 */
using HealthCare.Models;
using HealthCare.ViewModels.Account;

namespace HealthCare.Views.Account;

public partial class MedicalPhieuThuView : ContentPage
{
    public MedicalPhieuThuView(List<Medical_Card_Detail_Phieu_Thu> data)
    {
        InitializeComponent();
        // The page keeps no reference to the list; the view model alone holds it.
        BindingContext = new MedicalPhieuThuViewModel(data);
    }
}
