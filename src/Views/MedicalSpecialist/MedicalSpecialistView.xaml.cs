/*
 * Gives the view a new view model built from the supplied name and description to bind against.
 */
using HealthCare.ViewModels.MedicalSpecialist;

namespace HealthCare.Views.MedicalSpecialist;

public partial class MedicalSpecialistView
{
    public MedicalSpecialistView(string name, string description)
    {
        InitializeComponent();
        BindingContext = new MedicalSpecialistViewModel(name, description);
    }
}
