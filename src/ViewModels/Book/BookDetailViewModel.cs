/*
 * Fills Book_Detail_List with the rows from Get_Info_Relative_Tables, starting from the
 * constructor on the UI thread. The id is only checked for being non-empty; it is not passed to
 * the service.
 */
using System.Threading.Tasks;
using System.Windows.Input;
using CommunityToolkit.Maui.Alerts;
using HealthCare.Models;
using HealthCare.Services.Book;
using Microsoft.Maui.Networking;
using Microsoft.Maui.ApplicationModel;

namespace HealthCare.ViewModels.Book
{
    public class BookDetailViewModel : BaseViewModel
    {
        private IList<Booking_Info_Relative_Table> book_detail_List;
        public IList<Booking_Info_Relative_Table> Book_Detail_List
        {
            get => book_detail_List;
            set => SetProperty(ref book_detail_List, value);
        }

        private BookService bookService = new();

        public ICommand CheckAnswerCommand { private set; get; }

        /// <summary>
        /// Loading is started on the UI thread, so the alert and property updates in InitList
        /// happen on the UI thread.
        /// </summary>
        public BookDetailViewModel(string id_book) 
        {
            MainThread.BeginInvokeOnMainThread(async () =>
            {
                await InitList(id_book);
            });
            
        }

        private async Task InitList(string id_book) 
        {
            if (Connectivity.NetworkAccess != NetworkAccess.Internet)
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }
            // The list is set to an empty list first, so an empty id or a null service result
            // leaves the binding with an empty list rather than null.
            Book_Detail_List = new List<Booking_Info_Relative_Table>();
            if (!string.IsNullOrEmpty(id_book))
            {
                bookService = new BookService();
                var all_relative = await bookService.Get_Info_Relative_Tables();
                // The service result replaces the list only when it holds at least one row.
                if ( all_relative != null && all_relative.Count > 0 ) 
                {
                    Book_Detail_List = all_relative;
                }
            }
        }
    }
}
