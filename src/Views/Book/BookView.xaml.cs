using HealthCare.ViewModels.Book;

namespace HealthCare.Views.Book;

public partial class BookView : ContentPage
{
    BookViewModel viewModel;
    public BookView()
    {
        InitializeComponent();
        BindingContext = viewModel = new BookViewModel();
    }
    protected override void OnAppearing()
    {
        base.OnAppearing();
        // The view model does not load its list itself: every appearance reloads the bookings, so
        // coming back from adding, editing or cancelling shows the new state.
        viewModel.InitList();
    }
}
