using CommunityToolkit.Maui.Views;

namespace HealthCare.Views.Book.Doctor;

/// <summary>
/// Shown with ShowPopup once a booking by doctor is sent; it has no view model, its button closes it.
/// </summary>
public partial class BookDoctorSuccessView : Popup
{
    public BookDoctorSuccessView()
    {
        InitializeComponent();
        CloseButton.Command = new Command(Close);
    }
}
