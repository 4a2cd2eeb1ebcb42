/*
 * Builds this page from its XAML, then binds it to a new NgoaiViewModel.
 */
using HealthCare.ViewModels.MedicalSpecialist;
using Microsoft.Maui.Controls;

namespace HealthCare.Views.MedicalSpecialist;

public partial class NgoaiView : ContentPage
{
    public NgoaiView()
    {
        InitializeComponent();
        BindingContext = new NgoaiViewModel();
    }
}
