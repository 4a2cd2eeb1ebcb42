/*
 * Builds a MAUI page from its XAML and binds it to a new PhuKhoaViewModel.
 */
using Microsoft.Maui.Controls;
using Microsoft.Maui.Layouts;
using Microsoft.Maui.Storage;
using HealthCare.ViewModels.MedicalSpecialist;

namespace HealthCare.Views.MedicalSpecialist
{
    public partial class PhuKhoaView : ContentPage
    {
        public PhuKhoaView()
        {
            InitializeComponent();
            // Each page instance gets its own view model, so no state is shared between pages.
            BindingContext = new PhuKhoaViewModel();
        }
    }
}
