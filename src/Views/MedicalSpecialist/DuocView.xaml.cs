/*
 * Builds the page from its XAML, then binds it to a new DuocViewModel.
 */
using Microsoft.Maui.Controls;
using HealthCare.ViewModels.MedicalSpecialist;

namespace HealthCare.Views.MedicalSpecialist;

public partial class DuocView : ContentPage
{

    public DuocView()
    {
        InitializeComponent();
        // Each page instance gets its own view model.
        BindingContext = new DuocViewModel();
    }
}
