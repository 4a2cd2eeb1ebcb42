/*
 * Shows the list of bookings. InitList refreshes them through BookService, and Search filters them
 * by the chosen day. Set_Data turns each stored row into a display row with a status colour and a
 * 12-hour creation time. Changing Ngay_Hen starts a search at once with the day formatted as
 * dd/MM/yyyy. Load and Load_Data work as a pair: Set_Data shows progress while mapping, then
 * either the list or nothing. Tapping a row opens the edit page unless its status is Đã Xác Nhận.
 */
using CommunityToolkit.Maui.Alerts;
using HealthCare.Models;
using HealthCare.Services.Book;
using HealthCare.Views.Account;
using HealthCare.Views.Book;
using Microsoft.Maui.Networking;
using System.Globalization;
using System.Windows.Input;

namespace HealthCare.ViewModels.Book
{
    public class BookViewModel : BaseViewModel
    {
        /// <summary>
        /// The initial value goes to the field directly, so no search runs at construction.
        /// </summary>
        private DateTime ngay_hen = DateTime.Now;
        public DateTime Ngay_Hen
        {
            get => ngay_hen;
            set
            {
                SetProperty(ref ngay_hen, value);
                // Search is async void and is not awaited, so the setter returns before the
                // results arrive.
                Search(ngay_hen.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture));
            }
        }

        private BookService bookService;

        bool load;
        public bool Load
        {
            get => load;
            set => SetProperty(ref load, value);
        }

        bool load_data;
        public bool Load_Data
        {
            get => load_data;
            set => SetProperty(ref load_data, value);
        }

        private IList<MedicineReminderModel> _reminderList;
        public IList<MedicineReminderModel> ReminderList
        {
            get => _reminderList;
            set => SetProperty(ref _reminderList, value);
        }

        public ICommand DetailCommand { get; set; }
        public ICommand FamilyCommand { get; set; }
        public ICommand AddCommand { get; set; }
        public ICommand ReloadCommand { get; set; }
        public ICommand BackCommand { get; set; }

        public BookViewModel()
        {
            Load = true;
            Load_Data = false;
            bookService = new BookService();
            BackCommand = new Command(async () =>
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PopAsync();
            });

            DetailCommand = new Command(async (e) =>
            {
                // Truyền tham số vào View khác
                if(e is MedicineReminderModel h)
                {
                    // A row with this status only gets an alert; any other status opens
                    // BookAddView with the row's ID.
                    if(h.Tinh_Trang == "Đã Xác Nhận")
                    {
                        await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Lịch đặt hẹn đã được xác nhận", "Ok");
                    }
                    else
                    {
                        await Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PushAsync(new BookAddView(h.ID));
                    }
                }                
            });

            AddCommand = new Command(() =>
            {
                Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PushAsync(new BookAddView(0));
            });

            ReloadCommand = new Command(async () =>
            {
                // InitList is not awaited here, so the command ends before loading does.
                InitList();
            });
        }

        public async void InitList()
        {
            if (Connectivity.NetworkAccess != NetworkAccess.Internet)
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }
            // The three service calls are awaited in turn, so GetItems_Book_Async starts only
            // after the other two finish.
            await bookService.Delete_Book_Info();
            await bookService.Lay_Danh_Sach_Đat_Kham();
            ReminderList = new List<MedicineReminderModel>();
            Set_Data(await bookService.GetItems_Book_Async());
        }

        public async void Search(string ngayhen)
        {
            if (Connectivity.NetworkAccess != NetworkAccess.Internet)
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }
            try
            {                           
                // The Ngay_Hen setter always passes non-empty text, so the empty case, which
                // reloads everything, can only come from other callers.
                if (!string.IsNullOrEmpty(ngayhen))
                {
                    // The result goes to Set_Data without an await, as a list.
                    var search_list = bookService.SearchItems_Book_Async(ngayhen);
                    Set_Data(search_list);
                }
                else
                {
                    InitList();
                }
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Rows are mapped only for a non-empty list. A null or empty list sets both flags false
        /// and leaves ReminderList unchanged.
        /// </summary>
        public void Set_Data(List<List_Data_Book_Table>   list_data_book)
        {
            Load = true;
            Load_Data = false;
            var listkham = new List<MedicineReminderModel>();
            if (list_data_book != null && list_data_book.Count > 0)
            {
                foreach (var item in list_data_book)
                {
                    // CreateDate is read by position, with a 10-character date and a 24-hour hour
                    // in characters 11-12. D 14:05:00 becomes D 02:05 PM, hour 12 stays 12, and a
                    // morning value keeps its full text with AM appended.
                    var time = int.Parse(item.CreateDate.Substring(11, 2));
                    var mau = "";
                    // Each of the three known status texts gets its own colour, and any other
                    // status falls to the last one.
                    if(item.BookingStatus == "Mới Tạo")
                    {
                        mau = "#bada55";
                    }
                    else if (item.BookingStatus == "Đã Xác Nhận")
                    {
                        mau = "#038C48";
                    }
                    else if (item.BookingStatus == "Đã Thực Hiện")
                    {
                        mau = "#8c99a6";
                    }
                    else
                    {
                        mau = "#d53032";
                    }
                    listkham.Add(new MedicineReminderModel
                    {
                        ID = item.ID,
                        Ten_Goi_Kham = item.VisitName,
                        Ngay_Tao = time >= 12 ? item.CreateDate.Substring(0, 10) + " " + (time == 12 ? 12 : time - 12).ToString("00") + item.CreateDate.Substring(13, 3) + " PM" : item.CreateDate + " AM",
                        Ngay_Hen_Kham = item.BookingTime,
                        Tinh_Trang = item.BookingStatus,
                        Color_Tinh_Trang = mau
                    });
                }
                ReminderList = listkham;
                Load = false;
                Load_Data = true;
            }           
            else
            {
                Load = false;
                Load_Data = false;
            }
        }
        /// <summary>
        /// Display row for the list; DetailCommand also reads Tinh_Trang to decide whether the row
        /// can be opened.
        /// </summary>
        public class MedicineReminderModel
        {
            public int ID { get; set; }
            public string Ten_Goi_Kham { get; set; }
            public string Ngay_Tao { get; set; }
            public string Ngay_Hen_Kham { get; set; }
            public string Color_Tinh_Trang { get; set; }
            public string Tinh_Trang { get; set; }
            public string Dia_Chi { get; set; }
        }
    }
}
