/*
 * Page whose constructor creates and binds a new, argument-free BookAddInfoViewModel.
 */
using HealthCare.ViewModels.Book;

namespace HealthCare.Views.Book;

public partial class BookAddInfoView : ContentPage
{
    public BookAddInfoView()
    {
        InitializeComponent();
        BindingContext = new BookAddInfoViewModel();
    }
}
