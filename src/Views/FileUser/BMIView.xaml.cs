namespace HealthCare.Views.FileUser;

using HealthCare.ViewModels.FileUser;

public partial class BMIView : ContentPage
{
    public BMIView()
    {
        InitializeComponent();
        // The view model loads the BMI history itself when it is created.
        BindingContext = new BMIViewModel();
    }
}
