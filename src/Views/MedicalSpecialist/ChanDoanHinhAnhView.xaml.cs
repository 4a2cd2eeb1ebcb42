/*
 * MAUI page code-behind that loads its XAML layout, then binds it to a new XQuangViewModel.
 */
using HealthCare.ViewModels.MedicalSpecialist;
using Microsoft.Maui.Controls;
using Microsoft.Maui.Graphics;

namespace HealthCare.Views.MedicalSpecialist;

public partial class ChanDoanHinhAnhView : ContentPage
{

    private XQuangViewModel viewModel;
    public ChanDoanHinhAnhView()
    {
        InitializeComponent();
        // The field and BindingContext hold the same instance, so this page sees the state its
        // bindings use.
        BindingContext = viewModel = new XQuangViewModel();
    }
}
