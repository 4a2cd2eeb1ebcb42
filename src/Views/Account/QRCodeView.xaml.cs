/*
 * Builds the QR code page and binds it to a new QRCodeViewModel.
 */
using HealthCare.ViewModels.Account;

namespace HealthCare.Views.Account;

public partial class QRCodeView : ContentPage
{
	public QRCodeView()
	{
		InitializeComponent();
		BindingContext = new QRCodeViewModel();
	}
}
