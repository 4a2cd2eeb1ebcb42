/*
 * Page binding a new ServicePackageDetailViewModel built from the given List_Goi_Kham entry,
 * passed unchanged.
 */
namespace HealthCare.Views.ServicePackage;

using HealthCare.ViewModels.ServicePackage;

public partial class ServicePackageViewDetail : ContentPage
{
    public ServicePackageViewDetail(ServicePackageViewModel.List_Goi_Kham data)
    {
        InitializeComponent();
        BindingContext = new ServicePackageDetailViewModel(data);
    }
}
