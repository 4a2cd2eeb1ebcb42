using HealthCare.ViewModels.Book;

namespace HealthCare.Views.Book;

public partial class DanhSachBookView : ContentPage
{
    public DanhSachBookView(string id_book)
    {
        InitializeComponent();
        // The view model loads the relatives itself.
        BindingContext = new DanhSachBookViewModel(id_book);
    }
}
