/*
 * MAUI page that loads its XAML layout, then binds it to a new MatViewModel.
 */
using HealthCare.ViewModels.MedicalSpecialist;
using Microsoft.Maui.Controls;

namespace HealthCare.Views.MedicalSpecialist
{
    public partial class MatView : ContentPage
    {
        public MatView()
        {
            InitializeComponent();
            // Each page instance gets its own view model, so no state is shared.
            BindingContext = new MatViewModel();
        }
    }
}
