using HealthCare.ViewModels.Book;

namespace HealthCare.Views.Book;

public partial class BookAddView : ContentPage
{
    public BookAddView(int id_book)
    {
        InitializeComponent();
        // 0 opens a new booking, a booking's ID opens it for editing; the view model loads itself.
        BindingContext = new BookAddViewModel(id_book);
    }
}
