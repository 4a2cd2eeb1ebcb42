/*
 * Page that shows a string list through a view model, with an item template built in code.
 */
using HealthCare.ViewModels.Account;

namespace HealthCare.Views.Account;

public partial class MedicalCardView : ContentPage
{
    public MedicalCardView()
    {
        InitializeComponent();
    }

    /// <summary>
    /// Chaining to this() runs InitializeComponent first, so ListDataMedicalView exists before its
    /// template is set.
    /// </summary>
    public MedicalCardView(List<string> list_data) : this()
    {
        ListDataMedicalView.ItemTemplate = CreateMedicalCardTemplate();
        BindingContext = new MedicalCardViewModel(list_data);
    }
}
