/*
 * Drives a booking form: it offers two fixed BookAddModel choices, loads a stored booking into
 * Chonngay, Chongio and Chon_Goi_Kham when given an id above 0, and submits or cancels through
 * BookService. The setters of Nguoithancheck, GoiKham_Cty and Toi assign one another. Turning
 * GoiKham_Cty on turns the other two off, and turning either of them on turns GoiKham_Cty off.
 * Submitting first fetches the Get_List_Data_Info_Family list and the patient profile, then runs
 * its checks in a fixed order and stops at the first failure with an alert. With GoiKham_Cty on,
 * Ma_Goi_Kham must first pass Check_Ma_Goi_Kham, which stores the package code and company id that
 * the submit copies into the request.
 */
using System.Windows.Input;
using CommunityToolkit.Maui.Alerts;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Services.Book;
using HealthCare.Views.Account;
using HealthCare.Views.Book;
using Microsoft.Maui.Networking;

namespace HealthCare.ViewModels.Book
{
    public class BookAddViewModel : BaseViewModel
    {
        string descriptionHealth;
        /// <summary>
        /// Both service fields are replaced with new instances inside the commands and InitList, so
        /// Huy_Lich_Kham uses whichever instance was assigned last.
        /// </summary>
        private BookService bookService = new();
        private AccountService accountService = new();
        private BookAddModel chon_goi_kham;
        /// <summary>
        /// The defaults are today's date and a time of 00:00. The hour checks in Them_Lich_Kham
        /// refuse 00:00 on every day, so the user has to pick another time.
        /// </summary>
        private DateTime chonngay = DateTime.Now;
        private TimeSpan chongio = TimeSpan.Zero;

        public string DescriptionHealth
        {
            get => descriptionHealth;
            set => SetProperty(ref descriptionHealth, value);
        }

        public DateTime Chonngay
        {
            get => chonngay;
            set => SetProperty(ref chonngay, value);
        }

        public TimeSpan Chongio
        {
            get => chongio;
            set => SetProperty(ref chongio, value);
        }

        /// <summary>
        /// The selected choice may stay null; the submit accepts that only while GoiKham_Cty is on.
        /// </summary>
        public BookAddModel Chon_Goi_Kham
        {
            get => chon_goi_kham;
            set => SetProperty(ref chon_goi_kham, value);
        }

        private IList<BookAddModel> _bookaddList;
        public IList<BookAddModel> BookAddList
        {
            get => _bookaddList;
            set => SetProperty(ref _bookaddList, value);
        }

        /// <summary>
        /// InitList sets this false while it rebuilds the list and true once BookAddList is filled.
        /// </summary>
        bool goi_kham;
        public bool Goi_Kham
        {
            get => goi_kham;
            set => SetProperty(ref goi_kham, value);
        }

        bool nguoithancheck;

        /// <summary>
        /// The branch reads the field after SetProperty, so it runs on every assignment, not only
        /// on a change. Turning it on hides the code entry and assigns GoiKham_Cty = false, whose
        /// setter then sets Show_GK_Cty and Toi to true.
        /// </summary>
        public bool Nguoithancheck
        {
            get => nguoithancheck;
            set
            {
                SetProperty(ref nguoithancheck, value);
                if (nguoithancheck)
                {
                    Show_Them = true;
                    Show_Danhsach = true;
                    Show_Nhap_Ma_Cty = false;
                    GoiKham_Cty = false;
                    Toi = true;
                }
                else 
                {
                    Show_Them = false;
                    Show_Danhsach = false;
                }
            }
        }

        bool goikham_cty ;
        /// <summary>
        /// Setting true switches Toi and Nguoithancheck off and shows the code entry; the
        /// Nguoithancheck setter then only hides its two lists, so the mutual calls stop after one
        /// level. Setting false shows Show_GK_Cty and Toi again and hides the code entry.
        /// </summary>
        public bool GoiKham_Cty
        {
            get => goikham_cty;
            set
            {
                SetProperty(ref goikham_cty, value);
                if (goikham_cty)
                {
                    Show_GK_Cty = false;
                    Toi = false;
                    Nguoithancheck = false;
                    Show_Nhap_Ma_Cty = true;
                }
                else
                {
                    Show_GK_Cty = true;
                    Toi = true;
                    Show_Nhap_Ma_Cty = false;
                }
            }
        }

        bool show_gk_cty = true;
        public bool Show_GK_Cty
        {
            get => show_gk_cty;
            set => SetProperty(ref show_gk_cty, value);
        }

        bool show_nhap_ma_cty ;
        public bool Show_Nhap_Ma_Cty
        {
            get => show_nhap_ma_cty;
            set => SetProperty(ref show_nhap_ma_cty, value);
        }

        bool show_them ;
        public bool Show_Them
        {
            get => show_them;
            set => SetProperty(ref show_them, value);
        }

        bool show_danhsach ;
        public bool Show_Danhsach
        {
            get => show_danhsach;
            set => SetProperty(ref show_danhsach, value);
        }

        bool toi = true;
        /// <summary>
        /// Setting Toi true while GoiKham_Cty is on turns GoiKham_Cty off. Its setter then sets Toi
        /// = true again, finds GoiKham_Cty already false and ends.
        /// </summary>
        public bool Toi
        {
            get => toi;
            set
            {
                SetProperty(ref toi, value);
                if (Toi && GoiKham_Cty)
                {
                   GoiKham_Cty = false;
                   Show_Nhap_Ma_Cty = false;
                }
            }
        }

        /// <summary>
        /// When online, InitList sets this false and turns it true only for an id above 0. A
        /// booking whose date or hour has passed sets it false again.
        /// </summary>
        bool duoc_chinh_sua  = true;
        public bool Duoc_Chinh_Sua
        {
            get => duoc_chinh_sua ;
            set => SetProperty(ref duoc_chinh_sua , value);
        }

        /// <summary>
        /// InitList sets this true and turns it back to false when id_book is above 0.
        /// </summary>
        bool them_moi;
        public bool Them_Moi
        {
            get => them_moi;
            set => SetProperty(ref them_moi, value);
        }

        string ma_goi_kham;
        public string Ma_Goi_Kham
        {
            get => ma_goi_kham;
            set => SetProperty(ref ma_goi_kham, value);
        }

        /// <summary>
        /// Only a successful Check_Ma_Goi_Kham fills this; the submit refuses while it is empty and
        /// GoiKham_Cty is on.
        /// </summary>
        string ma_goi_kham_checked;
        public string Ma_Goi_Kham_Checked
        {
            get => ma_goi_kham_checked;
            set => SetProperty(ref ma_goi_kham_checked, value);
        }

        bool load;
        public bool Load
        {
            get => load;
            set => SetProperty(ref load, value);
        }

        bool showdata;
        public bool ShowData
        {
            get => showdata;
            set => SetProperty(ref showdata, value);
        }

        /// <summary>
        /// Id_Book comes from InitList, and Company_InfoID and PackageCode come from
        /// Check_Ma_Goi_Kham. All five are copied into the booking request or passed along with it.
        /// </summary>
        private string Id_Book { get; set; }
        private string History_Booking_ID { get; set; }
        private string Relative { get; set; }
        private string Company_InfoID { get; set; }
        private string PackageCode { get; set; }

        public ICommand TapBackCommand { private set; get; }
        public ICommand themcomand { private set; get; }
        public ICommand danhsachcomand { private set; get; }
        public ICommand Them_Lich_Kham { private set; get; }
        public ICommand Huy_Lich_Kham { private set; get; }
        public ICommand Check_Ma_Goi_Kham { private set; get; }

        public BookAddViewModel(int id_book)
        {
            // The submit command captures this one input object and reuses it, so each tap
            // overwrites the same fields before sending.
            Item_Book_Info_Input info = new();
            // InitList is async void and is not awaited, so the constructor goes on to build the
            // commands while the stored booking may still be loading.
            InitList(id_book);

            TapBackCommand = new Command(async () =>
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PopAsync();
            });

            themcomand = new Command(() =>
            {
                Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PushAsync(new BookAddInfoView());
            });

            danhsachcomand = new Command(() =>
            {
                // Id_Book is the text form of the constructor id, set by InitList once it finds
                // network access.
                Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PushAsync(new DanhSachBookView(Id_Book));
            });

            Them_Lich_Kham = new Command(async () =>
            {
                if (Connectivity.NetworkAccess != NetworkAccess.Internet)
                {
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                    return;
                }

                // Load and ShowData swap to show progress; each refusal below swaps them back
                // before it returns.
                ShowData = false;
                Load = true;
                bookService = new BookService();
                // The family list and the patient profile are fetched before any check, so both
                // calls run even when the first check fails.
                var list_nguoi_than = await bookService.Get_List_Data_Info_Family();
                accountService = new AccountService();
                var patient_info = await accountService.GetData_PatientInfo();
                // The checks run in this order and only the first failing one is reported.
                if (Chon_Goi_Kham == null && !GoiKham_Cty)
                {
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng chọn gói khám bạn muốn", "Ok");
                    ShowData = true;
                    Load = false;
                }
                else if(list_nguoi_than.Count == 0 && Nguoithancheck)
                {
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng thêm người thân","Ok");
                    ShowData = true;
                    Load = false;
                }               
                else if(GoiKham_Cty && string.IsNullOrEmpty(Ma_Goi_Kham))
                {
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập mã gói khám","Ok");
                    ShowData = true;
                    Load = false;
                }
                else if(string.IsNullOrEmpty(patient_info.FullName) || string.IsNullOrEmpty(patient_info.Sex) || string.IsNullOrEmpty(patient_info.Birthday))
                {
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập đầy đủ thông tin", "Ok");
                    await Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PushAsync(new AccountInfoView());
                    ShowData = true;
                    Load = false;
                }               
                else if(string.IsNullOrEmpty(Ma_Goi_Kham_Checked) && GoiKham_Cty)
                {
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Mã gói khám chưa được kiểm tra", "Ok");
                    ShowData = true;
                    Load = false;
                }
                else
                {
                    // For a time under one day, Chongio.ToString() has the form hh:mm:ss, so 08:15
                    // yields hh 8 and mm 15.
                    DateTime datenow = DateTime.Now;
                    string gio = Chongio.ToString();
                    var hh = int.Parse(gio.Substring(0, 2));
                    var mm = int.Parse(gio.Substring(3, 2));
                    // A day before today is refused.
                    if (Chonngay.Date < datenow.Date)
                    {
                        await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng chọn ngày tháng khám trong giờ làm việc", "Ok");
                        ShowData = true;
                        Load = false;
                        return;
                    }
                    if (Chonngay.Date.Month == datenow.Month && Chonngay.Date.Day < datenow.Day)
                    {
                        await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng chọn ngày tháng khám trong giờ làm việc", "Ok");
                        ShowData = true;
                        Load = false;
                        return;
                    }
                    // Hours are open after 07:30 up to 10:00 and from 13:00 up to 15:00; e.g. 07:45
                    // and 13:30 pass while 06:45, 10:15 and 16:00 fail.
                    if (Chonngay.Date.DayOfWeek.ToString() != "Sunday" && (hh < 7 || hh == 7 && mm <= 30) || (hh == 10 && mm > 0 || (hh > 10 && hh < 13 || hh == 15 && mm > 0 || hh > 15)))
                    {
                        await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng chọn giờ khám trong giờ làm việc", "Ok");
                        ShowData = true;
                        Load = false;
                        return;
                    }
                    // With GoiKham_Cty on, any Sunday is refused whatever the hour.
                    if(Chonngay.Date.DayOfWeek.ToString() == "Sunday" && GoiKham_Cty)
                    {
                        await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng chọn giờ khám từ T2 - T7 ", "Ok");
                        ShowData = true;
                        Load = false; 
                        return;
                    }
                    if(Chonngay.Date.DayOfWeek.ToString() == "Sunday" && !GoiKham_Cty)
                    {
                        // Other Sunday bookings must fall after 07:30 and no later than 10:00. For
                        // example, 09:00 passes, 11:00 fails, and 10:15 was already refused above.
                        if ((hh < 7 || hh == 7 && mm <= 30) || (hh > 10 && mm >= 0))
                        {
                            await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng chọn giờ khám trong giờ làm việc", "Ok");
                            ShowData = true;
                            Load = false;
                            return;
                        }
                    }

                    // Visit type, Type text and status id all follow GoiKham_Cty. Chon_Goi_Kham is
                    // read only when GoiKham_Cty is off, where the first check made sure it is not
                    // null.
                    info.Visit_TypeID = GoiKham_Cty ? 1 : 6;
                    info.Type = !GoiKham_Cty ? Chon_Goi_Kham.Id.ToString() : "";
                    info.DescriptionHealth = DescriptionHealth;
                    // Month and day are not zero-padded, so month 3, day 5 at 08:15 gives the year
                    // followed by -3-5 08:15:00.
                    info.BookingTime = Chonngay.Date.Year + "-" + Chonngay.Date.Month + "-" + Chonngay.Date.Day + " " + Chongio.ToString();
                    info.Booking_ResourceID = 2;
                    info.ID = Id_Book;
                    info.Relatives = Relative;
                    info.Booking_StatusID = GoiKham_Cty ? 2 : 1;
                    info.RequestNote = Ma_Goi_Kham;
                    info.Company_InfoID = Company_InfoID;
                    info.PackageCode = PackageCode;
                    Book_Info_Input data = new()
                    {
                        info = info
                    };
                    // The text returned by the service is shown as it is, then the page closes.
                    var ket_qua = await bookService.Dang_ky_lich_kham(data, GoiKham_Cty, Nguoithancheck, History_Booking_ID);
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", ket_qua, "Ok");
                    await Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PopAsync();
                }
            });

            Huy_Lich_Kham = new Command(async () =>
            {
                if (Connectivity.NetworkAccess != NetworkAccess.Internet)
                {
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                    return;
                }
                // Sends the id the constructor received, then shows the service's text and closes
                // the page.
                var ket_qua = await bookService.Huy_Lich_Kham(id_book);
                await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", ket_qua, "Ok");
                await Microsoft.Maui.Controls.Application.Current.MainPage.Navigation.PopAsync();
            });

            Check_Ma_Goi_Kham = new Command(async () =>
            {
                if (Connectivity.NetworkAccess != NetworkAccess.Internet)
                {
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                    return;
                }
                bookService = new BookService();
                // The code is upper-cased before lookup, so abc and ABC find the same entry; a
                // null result is reported as an unknown code.
                if (!string.IsNullOrEmpty(Ma_Goi_Kham))
                {
                    var check_goi_kham = await bookService.GetPackageInfoByPackageCode(Ma_Goi_Kham.ToUpper());
                    if (check_goi_kham == null)
                    {
                        await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Mã gói khám không tồn tại", "Ok");
                        return;
                    }
                    else
                    {
                        // The code returned by the service, not the typed one, is stored; it fills
                        // both Ma_Goi_Kham_Checked and PackageCode, and the company id is kept as
                        // text for the request.
                        Ma_Goi_Kham_Checked = check_goi_kham.PackageCode;
                        PackageCode = check_goi_kham.PackageCode;
                        Company_InfoID = check_goi_kham.CompanyID.ToString();
                        await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Mã gói khám đã được xác thực", "Ok");
                    }
                }
                else
                {
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập mã gói khám", "Ok");
                    return;
                }
            });
        }

        /// <summary>
        /// Sets the defaults and, for an id above 0, loads the stored booking. Without network
        /// access it returns at once and leaves every field at its initial value.
        /// </summary>
        public async void InitList(int id_book)
        {
            if (Connectivity.NetworkAccess != NetworkAccess.Internet)
            {
                await Microsoft.Maui.Controls.Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                return;
            }

            ShowData = true;
            Load = false;
            Goi_Kham = false;
            Id_Book = id_book.ToString();
            DateTime datenow = DateTime.Now;
            var list_goi_kham = new List<BookAddModel>();
            BookAddList = new List<BookAddModel>();
            Duoc_Chinh_Sua = false;
            Them_Moi = true;
            // The two choices are fixed. Their Id goes into info.Type on submit, and their names
            // are matched against a stored booking's VisitName.
            list_goi_kham.Add(new BookAddModel { Id = 5, Ten_Loai_Kham = "Gói Khám Khách Lẻ", Hinh_Anh = "examination.png" });
            list_goi_kham.Add(new BookAddModel { Id = 7, Ten_Loai_Kham = "Khám & Tư Vấn", Hinh_Anh = "checkup.png" });
            BookAddList = list_goi_kham;
            Goi_Kham = true;
            // An id above 0 is an edit: the booking is fetched and the form becomes editable
            // unless the booking has passed.
            if (id_book > 0)
            {
                Them_Moi = false;
                Duoc_Chinh_Sua = true;
                bookService = new BookService();
                var item = await bookService.GetItem_Book_Async(id_book);
                if (item != null)
                {
                    DescriptionHealth = item.DescriptionHealth;
                    // BookingTime is read by fixed positions as "dd/MM/yyyy hh:mm AM"; characters
                    // 0-1 go to cd and 3-4 to cm, which are then put in MM/dd order for parsing.
                    var cd = item.BookingTime.Substring(0, 2);
                    var cm = item.BookingTime.Substring(3, 2);
                    var cy = item.BookingTime.Substring(6, 4);
                    var ch = item.BookingTime.Substring(11, 2);
                    var cmin = item.BookingTime.Substring(14, 2);
                    var check = item.BookingTime.Substring(17, 2);
                    // Converts the 12-hour value to 24-hour; e.g. "03" with PM becomes 15. A PM
                    // hour of 12 stays 12.
                    var chh = ch.Substring(0, 1) == "0" ? ch.Substring(1) : ch;
                    chh = check == "AM" || chh == "12" ? chh : (int.Parse(chh) + 12).ToString();

                    Chonngay = DateTime.ParseExact(cm + "/" + cd + "/" + cy, "MM/dd/yyyy", null);
                    Chongio = TimeSpan.Parse(chh + ":" + cmin);
                    // The result is null when VisitName matches neither name, which leaves nothing
                    // selected.
                    Chon_Goi_Kham = list_goi_kham.FirstOrDefault(r => r.Ten_Loai_Kham == item.VisitName);
                    int gio_hien_tai = DateTime.Now.TimeOfDay.Hours;
                    // Past bookings are read-only; Chonngay has no time part, so it is compared with
                    // today's date and a booking today is read-only from its hour on.
                    if (Chonngay < datenow.Date)
                    {
                        Duoc_Chinh_Sua = false;
                    }
                    else
                    {
                        // Only the hour is compared, so a 09:30 booking today locks from 09:00.
                        if (Chonngay == datenow.Date && int.Parse(chh) <= gio_hien_tai)
                        {
                            Duoc_Chinh_Sua = false;
                        }
                    }
                }
            }

            // An int's text is never empty, so this block runs for every id, including 0.
            if (!string.IsNullOrEmpty(id_book.ToString()))
            {
                await bookService.Lay_Chi_Tiet_Đat_Kham(id_book.ToString());
                var list = await bookService.Get_List_Data_Info_Family();
                if ((list != null) && list.Count > 0)
                {
                    // A non-empty list sets Nguoithancheck, whose setter also turns GoiKham_Cty
                    // off and shows the two lists.
                    Nguoithancheck = true;
                }
                
            }
        }

        /// <summary>
        /// Each selectable entry holds a numeric id, a display name and an image file name.
        /// </summary>
        public class BookAddModel
        {
            public int Id { get; set; }
            public string Ten_Loai_Kham { get; set; }
            public string Hinh_Anh { get; set; }
        }
    }
}
