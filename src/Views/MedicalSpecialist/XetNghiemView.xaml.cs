using HealthCare.ViewModels.MedicalSpecialist;

namespace HealthCare.Views.MedicalSpecialist;

/// <summary>
/// Provides UI components and view logic for the medical laboratory interface of the MedicalSpecialist module in the HealthCare application, integrating .NET MAUI XAML layout with MVVM bindings to display medical technology information and enable user navigation.
/// </summary>
public partial class XetNghiemView : ContentPage
{
    /// <summary>
    /// Initializes the XetNghiemView page, setting up the UI and assigning a new instance of XetNghjiemViewModel as the page's binding context so the view can display lab test information.
    /// </summary>
    public XetNghiemView()
    {
        // InitializeComponent must run first so the XAML bindings exist before BindingContext is
        // set.
        InitializeComponent();
        // The view model is created here rather than injected, so each page instance gets its own;
        // the header's tap gesture binds to its BackCommand.
        BindingContext = new XetNghjiemViewModel();
    }
}
