// Booking and doctor pages through their view models, as the pages create and join them, on the
// phone host's platform against the clinic server stand-in; then the booking rules they rest on.
using System.Windows.Input;
using HealthCare.Models;
using HealthCare.ViewModels.Book;
using HealthCare.ViewModels.Book.Doctor;
using HealthCare.Views.Book;
using HealthCare.Views.Book.Doctor;
using PhoneHost;
using Xunit;

namespace AppTests
{
    [Collection("App")]
    public class BookTests
    {
        const string Thanks = "Cảm ơn bạn đã đặt lịch hẹn tại phòng khám !";
        const string OutOfHours = "Vui lòng chọn giờ khám trong giờ làm việc";
        /// <summary>
        /// A blank ContentPage is set as the root after the phone starts, so Open always has a
        /// navigation stack to push onto.
        /// </summary>
        public BookTests(ServerFixture server)
        {
            Phone.Start(server);
            Phone.AtRoot(() => new ContentPage());
        }

        [Fact]
        public void MyBookingsAreListedWithTheirStatus()
        {
            var list = Open<BookViewModel>(() => new BookView());
            var seeded = Row(list, r => r.ID == 1);
            // The appointment time is shown as dd/MM/yyyy hh:mm tt, while the creation time is
            // shown as yyyy-MM-dd hh:mm tt.
            Assert.Equal(("Gói Khám Khách Lẻ", "15/03/2024 08:00 AM", "2024-03-10 08:15 PM"), (seeded.Ten_Goi_Kham, seeded.Ngay_Hen_Kham, seeded.Ngay_Tao));
            Assert.Equal(("Đã Thực Hiện", "#8c99a6"), (seeded.Tinh_Trang, seeded.Color_Tinh_Trang));
        }

        [Fact]
        public void TheListIsFilteredByTheChosenDate()
        {
            var list = Open<BookViewModel>(() => new BookView());
            Row(list, r => r.ID == 1);
            // The view's only DatePicker is found through its visual tree and is set on the UI
            // thread, as a user would set it.
            var picker = Ui(() => Phone.Current.GetVisualTreeDescendants().OfType<DatePicker>().Single());
            Ui(() => picker.Date = new DateTime(2024, 3, 15));
            // 15 March 2024 matches only seeded booking 1; on the 16th nothing matches, so
            // Load_Data goes false.
            Assert.Equal(new[] { 1 }, Ui(() => list.ReminderList.Select(r => r.ID).ToList()));
            Ui(() => picker.Date = new DateTime(2024, 3, 16));
            Assert.False(Ui(() => list.Load_Data));
        }

        [Fact]
        public void APersonalPackageAndACompanyPackageAreBooked()
        {
            var list = Open<BookViewModel>(() => new BookView());
            var day = Workday(1);
            Assert.Equal(Thanks, Book(list, day, new TimeSpan(9, 0, 0), "Gói Khám Khách Lẻ"));
            // A new personal-package booking is listed as "Mới Tạo".
            Assert.Equal("Mới Tạo", Row(list, r => r.Ngay_Hen_Kham == Shown(day, "09:00 AM") && r.Ten_Goi_Kham == "Gói Khám Khách Lẻ").Tinh_Trang);

            var add = Push<BookAddViewModel>(list.AddCommand);
            // The code is typed in lower case and is still accepted; the last test shows the
            // checked code kept in upper case.
            Ui(() => { add.GoiKham_Cty = true; add.Ma_Goi_Kham = "cty2024a"; });
            Assert.Equal("Mã gói khám đã được xác thực", Phone.Alert(add.Check_Ma_Goi_Kham));
            Ui(() => { add.Chonngay = day; add.Chongio = new TimeSpan(8, 30, 0); });
            Assert.Equal(Thanks, Phone.Alert(add.Them_Lich_Kham));
            // Showing the list page again after the save is what brings the new company booking
            // into its rows.
            Phone.Show();
            // A company-package booking is listed as "Đã Xác Nhận" straight away, unlike the
            // personal one above.
            Assert.Equal("Đã Xác Nhận", Row(list, r => r.Ngay_Hen_Kham == Shown(day, "08:30 AM") && r.Ten_Goi_Kham == "Gói Khám Công Ty").Tinh_Trang);
        }

        [Fact]
        public void RelativesAreAddedListedAndRemoved()
        {
            var list = Open<BookViewModel>(() => new BookView());
            var add = Push<BookAddViewModel>(list.AddCommand);
            Ui(() => add.Nguoithancheck = true);
            // Ticking relatives shows both the add button and the list button.
            Assert.True(Ui(() => add.Show_Them && add.Show_Danhsach));

            AddRelative(add, "Lê Văn Con");

            var relatives = Push<DanhSachBookViewModel>(add.danhsachcomand);
            Phone.Until(() => relatives.List_Info_Family.Any(r => r.fullName == "Lê Văn Con"));
            var child = Ui(() => relatives.List_Info_Family.Single(r => r.fullName == "Lê Văn Con"));
            // The birthday comes back as day-month-year without padding, built from the "1", "6"
            // and "2015" typed in AddRelative.
            Assert.Equal(("1-6-2015", "Nữ"), (child.birthday, child.gender));
            // The command is run on the relative's row, and the wait below expects that row to
            // leave the list.
            Run(relatives.CheckAnswerCommand, child);
            Phone.Until(() => relatives.List_Info_Family.All(r => r.fullName != "Lê Văn Con"));
        }

        [Fact]
        public void ABookingIsOpenedWithItsValuesAndChanged()
        {
            var list = Open<BookViewModel>(() => new BookView());
            var day = Workday(2);
            Assert.Equal(Thanks, Book(list, day, new TimeSpan(8, 0, 0), "Khám & Tư Vấn"));
            var row = Row(list, r => r.Ngay_Hen_Kham == Shown(day, "08:00 AM") && r.Tinh_Trang == "Mới Tạo");

            var edit = Push<BookAddViewModel>(list.DetailCommand, row);
            // Both flags are awaited because the booking's package arrives after the page opens.
            Phone.Until(() => edit.Duoc_Chinh_Sua && edit.Chon_Goi_Kham != null);
            // The edit page opens with the booked day, time and package, and with Them_Moi false.
            Assert.Equal((day, new TimeSpan(8, 0, 0), "Khám & Tư Vấn", false), Ui(() => (edit.Chonngay, edit.Chongio, edit.Chon_Goi_Kham.Ten_Loai_Kham, edit.Them_Moi)));
            Ui(() => { edit.Nguoithancheck = false; edit.Chongio = new TimeSpan(9, 15, 0); });
            Assert.StartsWith("Cảm ơn", Phone.Alert(edit.Them_Lich_Kham));
            Phone.Show();
            // The match excludes the old time so the wait lasts until the list holds the changed
            // row, with the same ID.
            Assert.Equal(Shown(day, "09:15 AM"), Row(list, r => r.ID == row.ID && r.Ngay_Hen_Kham != row.Ngay_Hen_Kham).Ngay_Hen_Kham);

            // a booking later today can still be changed (at 23:00 itself, that hour has come)
            var info = new Item_Book_Info_Input { Visit_TypeID = 6, Type = "7", BookingTime = DateTime.Today.ToString("yyyy-M-d") + " 23:00:00" };
            // This booking goes through BookService directly, not through the page, so the page's
            // own day and hour checks are not applied; the time is written as "yyyy-M-d 23:00:00"
            // and is listed as "11:00 PM".
            Assert.Equal(Thanks, new HealthCare.Services.Book.BookService().Dang_ky_lich_kham(new Book_Info_Input { info = info }, false, false, null).GetAwaiter().GetResult());
            Run(list.ReloadCommand);
            edit = Push<BookAddViewModel>(list.DetailCommand, Row(list, r => r.Ngay_Hen_Kham == Shown(DateTime.Today, "11:00 PM")));
            Phone.Until(() => edit.Chon_Goi_Kham != null);
            // Whether it can be edited depends on the hour the test runs: only before 23:00.
            Assert.Equal(DateTime.Now.Hour < 23, Ui(() => edit.Duoc_Chinh_Sua));
        }

        [Fact]
        public void ABookingWithRelativesIsChangedWithoutResendingThem()
        {
            var list = Open<BookViewModel>(() => new BookView());
            var day = Workday(3);
            Assert.Equal(Thanks, Book(list, day, new TimeSpan(8, 30, 0), "Khám & Tư Vấn"));
            var alone = Row(list, r => r.Ngay_Hen_Kham == Shown(day, "08:30 AM") && r.Tinh_Trang == "Mới Tạo");
            // This second booking carries two relatives, added one after the other on the
            // add-relative page.
            Assert.Equal(Thanks, Book(list, day, new TimeSpan(9, 0, 0), "Khám & Tư Vấn", "Lê Văn Con", "Lê Thị Cháu"));
            var row = Row(list, r => r.Ngay_Hen_Kham == Shown(day, "09:00 AM") && r.Tinh_Trang == "Mới Tạo");

            var edit = Push<BookAddViewModel>(list.DetailCommand, row);
            // The wait is on the relatives flag because the edit page loads the booking's
            // relatives after it opens.
            Phone.Until(() => edit.Nguoithancheck, "the booking's relatives");
            Ui(() => edit.Chongio = new TimeSpan(9, 30, 0));
            Assert.StartsWith("Cảm ơn", Phone.Alert(edit.Them_Lich_Kham));
            Phone.Show();
            edit = Push<BookAddViewModel>(list.DetailCommand, Row(list, r => r.ID == row.ID && r.Ngay_Hen_Kham == Shown(day, "09:30 AM")));
            Phone.Until(() => edit.Nguoithancheck, "the booking's relatives");
            var service = new HealthCare.Services.Book.BookService();
            // Sorted, the family list must hold the two names exactly once each, so the change did
            // not send them a second time.
            Assert.Equal(new[] { "Lê Thị Cháu", "Lê Văn Con" }, service.Get_List_Data_Info_Family().GetAwaiter().GetResult().Select(r => r.fullName).Order());

            // then the booking without relatives is opened with none
            service.Lay_Chi_Tiet_Đat_Kham(alone.ID.ToString()).GetAwaiter().GetResult();
            Assert.Empty(service.Get_List_Data_Info_Family().GetAwaiter().GetResult());
        }

        [Fact]
        public void ABookingIsCancelled()
        {
            var list = Open<BookViewModel>(() => new BookView());
            var day = Workday(2);
            Assert.Equal(Thanks, Book(list, day, new TimeSpan(9, 45, 0), "Gói Khám Khách Lẻ"));
            var row = Row(list, r => r.Ngay_Hen_Kham == Shown(day, "09:45 AM") && r.Tinh_Trang == "Mới Tạo");

            var edit = Push<BookAddViewModel>(list.DetailCommand, row);
            // Cancelling from the edit page answers "Đã hủy lịch hẹn".
            Assert.Equal("Đã hủy lịch hẹn", Phone.Alert(edit.Huy_Lich_Kham));
            Phone.Show();
            var cancelled = Row(list, r => r.ID == row.ID && r.Tinh_Trang == "Đã Hủy");
            // A cancelled booking is shown in red, #d53032.
            Assert.Equal("#d53032", cancelled.Color_Tinh_Trang);
        }

        [Fact]
        public void ADoctorIsListedShownAndBooked()
        {
            var doctors = Open<ListDoctorViewModel>(() => new ListDoctorView());
            // The list is read only once it is shown and no longer loading, so the counts below
            // are final.
            Phone.Until(() => doctors.Show_List_BS && !doctors.Load);
            Assert.Equal(12, Ui(() => doctors.List_CK.Count));
            // the doctor without a photo is left out
            Assert.Equal(new[] { "BS. Lê Minh Tâm", "BS. Võ Quốc Huy", "BS. Phạm Thu Hà", "BS. Hoàng Gia Bảo" }, Ui(() => doctors.List_BS.Select(d => d.Ten_Bac_Si).ToList()));

            var doctor = Ui(() => doctors.List_BS[0]);
            var detail = Push<DetailDoctorViewModel>(doctors.DetailCommand, doctor);
            // The detail page carries the doctor's name, position and specialty, and three
            // reviews.
            Assert.Equal(("BS. Lê Minh Tâm", "Bác sĩ CKII", "Nội tổng quát", 3), Ui(() => (detail.Ten_Bac_Si, detail.Vi_Tri, detail.Ten_Chuyen_Khoa, detail.List_Danh_Gia.Count)));

            var book = Push<BookDoctorViewModel>(detail.BookDoctorCommand);
            // Asking to book before a day is chosen is refused.
            Assert.Equal("Vui lòng chọn ngày ", Phone.Alert(book.BookDoctorCommand));
            // the day grid follows the chosen month
            int y = DateTime.Now.Year, other = Enumerable.Range(1, 12).First(m => DateTime.DaysInMonth(y, m) != DateTime.DaysInMonth(y, DateTime.Now.Month));
            Ui(() => book.Select_thang = other);
            // The grid shows one item for each day of the chosen month.
            Assert.Equal(DateTime.DaysInMonth(y, other), Ui(() => Phone.Current.GetVisualTreeDescendants().OfType<CollectionView>().Single().ItemsSource.Cast<object>().Count()));
            // a day the newly chosen month lacks is not kept
            Ui(() => book.Select_thang = 1);
            // In January the last item is the 31st; February has no 31st, so after the switch the
            // choice is gone and booking is refused again.
            Run(book.Chon_Ngay_Command, Ui(() => book.List_Ngay_Thu.Last()));
            Ui(() => book.Select_thang = 2);
            Assert.Equal("Vui lòng chọn ngày ", Phone.Alert(book.BookDoctorCommand));
            Ui(() => book.Select_thang = DateTime.Now.Month);
            var dayOfMonth = Ui(() => book.List_Ngay_Thu.Last());
            // The last day of the current month is chosen, and its number is kept for the expected
            // date below.
            Run(book.Chon_Ngay_Command, dayOfMonth);
            var timePicker = Ui(() => Phone.Current.GetVisualTreeDescendants().OfType<TimePicker>().Single());
            Ui(() => timePicker.Time = new TimeSpan(9, 30, 0));

            var confirm = Push<DetailBookDoctorViewModel>(book.BookDoctorCommand);
            Phone.Until(() => confirm.Ten_BS != null && confirm.Ho_Ten != null);
            // The confirm page shows the date as "year - month - day", with spaces and no padding,
            // and the time as ToShortTimeString gives it in the current culture.
            var date = $"{DateTime.Now.Year} - {DateTime.Now.Month} - {dayOfMonth.Ngay}";
            var time = DateTime.Today.AddHours(9.5).ToShortTimeString();
            Assert.Equal(("BS. Lê Minh Tâm", "Bác sĩ CKII", "Nguyễn Văn An", date, time), Ui(() => (confirm.Ten_BS, confirm.CK_BS, confirm.Ho_Ten, confirm.Ngay_Kham, confirm.Gio_Kham)));
            Ui(() => confirm.Ly_Do = "Đau dạ dày");
            Assert.Equal(Thanks, Phone.Alert(confirm.ConfirmCommand));
            Phone.Until(() => HostPlatform.Popups.OfType<BookDoctorSuccessView>().Any());

            // a refused booking shows the server's message and no success popup
            var refused = Ui(() => new DetailBookDoctorViewModel(doctor, $"{y} - 2 - 30", time, 5));
            Assert.Equal("Thời gian hẹn không hợp lệ", Phone.Alert(refused.ConfirmCommand));
            // Waiting for idle before counting gives any popup from the refused confirm time to
            // appear; the count must stay at the one from the good booking.
            HostPlatform.WaitIdle();
            Assert.Equal(1, Ui(() => HostPlatform.Popups.OfType<BookDoctorSuccessView>().Count()));
        }

        [Fact]
        public void ABookingOutsideTheOpeningDaysAndHoursIsRefused()
        {
            var add = Push<BookAddViewModel>(Open<BookViewModel>(() => new BookView()).AddCommand);
            Ui(() => { add.Nguoithancheck = false; add.Chon_Goi_Kham = add.BookAddList[0]; });
            // Each case is a day and an hour that must be refused: yesterday, a day a year back,
            // and on a workday the hours 7:00, 10:30, 12:00, 6:45 and 18:00.
            foreach (var (day, hour, refused) in new[]
            {
                (DateTime.Today.AddDays(-1), 9.0, "Vui lòng chọn ngày tháng khám trong giờ làm việc"),
                (DateTime.Today.AddYears(-1).AddDays(1), 9.0, "Vui lòng chọn ngày tháng khám trong giờ làm việc"),
                (Workday(1), 7.0, OutOfHours),
                (Workday(1), 10.5, OutOfHours),
                (Workday(1), 12.0, OutOfHours),
                (Workday(1), 6.75, OutOfHours),
                (Workday(1), 18.0, OutOfHours),
            })
            {
                Ui(() => { add.Chonngay = day; add.Chongio = TimeSpan.FromHours(hour); });
                Assert.Equal(refused, Phone.Alert(add.Them_Lich_Kham));
                // After each refusal the form stays shown and not loading, so the same page can be
                // tried again.
                Assert.True(Ui(() => add.ShowData && !add.Load));
            }

            // company packages: Monday to Saturday only
            Ui(() => { add.GoiKham_Cty = true; add.Ma_Goi_Kham = "CTY2024A"; });
            // The result is not asserted; the code only has to count as checked so that the Sunday
            // rule is reached.
            Phone.Alert(add.Check_Ma_Goi_Kham);
            // DayOfWeek is 0 on Sunday, so this always lands on a coming Sunday: from a Wednesday
            // (3) it adds 4 days, and on a Sunday it adds 7, giving the next one.
            var sunday = DateTime.Today.AddDays(7 - (int)DateTime.Today.DayOfWeek);
            Ui(() => { add.Chonngay = sunday; add.Chongio = TimeSpan.FromHours(9); });
            Assert.Equal("Vui lòng chọn giờ khám từ T2 - T7 ", Phone.Alert(add.Them_Lich_Kham));
            // an afternoon time with minutes is within the hours
            Ui(() => { add.Chonngay = Workday(1); add.Chongio = new TimeSpan(13, 30, 0); });
            // With the checked company code still set, a Monday-to-Saturday day at 13:30 is
            // accepted.
            Assert.Equal(Thanks, Phone.Alert(add.Them_Lich_Kham));
        }

        [Fact]
        public void ABookingWaitsForAPackageAndACheckedCompanyCode()
        {
            var add = Push<BookAddViewModel>(Open<BookViewModel>(() => new BookView()).AddCommand);
            Ui(() => { add.Nguoithancheck = false; add.Chonngay = Workday(1); add.Chongio = TimeSpan.FromHours(9); });
            Assert.Equal("Vui lòng chọn gói khám bạn muốn", Phone.Alert(add.Them_Lich_Kham));

            Ui(() => add.GoiKham_Cty = true);
            // Choosing a company package shows neither Show_GK_Cty nor Toi until a code has been
            // checked.
            Assert.False(Ui(() => add.Show_GK_Cty || add.Toi));
            Assert.Equal("Vui lòng nhập mã gói khám", Phone.Alert(add.Them_Lich_Kham));
            Assert.Equal("Vui lòng nhập mã gói khám", Phone.Alert(add.Check_Ma_Goi_Kham));
            Ui(() => add.Ma_Goi_Kham = "KHONGCO");
            Assert.Equal("Mã gói khám không tồn tại", Phone.Alert(add.Check_Ma_Goi_Kham));
            // A typed code that failed its check still blocks booking, as not yet checked.
            Assert.Equal("Mã gói khám chưa được kiểm tra", Phone.Alert(add.Them_Lich_Kham));
            Ui(() => add.Ma_Goi_Kham = "cty2024a");
            Assert.Equal("Mã gói khám đã được xác thực", Phone.Alert(add.Check_Ma_Goi_Kham));
            // The checked code is kept in upper case, whatever case it was typed in.
            Assert.Equal("CTY2024A", Ui(() => add.Ma_Goi_Kham_Checked));
        }

        [Fact]
        public void StatusesHaveTheirColoursAndAConfirmedBookingIsNotOpened()
        {
            var list = Ui(() => new BookViewModel());
            var rows = new[] { "Mới Tạo", "Đã Xác Nhận", "Đã Thực Hiện", "Đã Hủy" }.Select((s, i) => new List_Data_Book_Table
            {
                ID = 100 + i, BookingStatus = s, VisitName = "Khám Bệnh", BookingTime = "01/02/2030 09:00 AM", CreateDate = "2030-01-01 14:30:00",
            }).ToList();
            // The rows are given straight to Set_Data, one for each status, with no server
            // involved.
            Ui(() => list.Set_Data(rows));
            // Colours follow the status order: new, confirmed, done, cancelled.
            Assert.Equal(new[] { "#bada55", "#038C48", "#8c99a6", "#d53032" }, list.ReminderList.Select(r => r.Color_Tinh_Trang));

            var stack = Ui(() => Application.Current.MainPage.Navigation.NavigationStack.Count);
            // Opening a confirmed booking only raises an alert, and the check after it shows that
            // no page was pushed.
            Assert.Equal("Lịch đặt hẹn đã được xác nhận", Phone.Alert(list.DetailCommand, list.ReminderList[1]));
            Assert.Equal(stack, Ui(() => Application.Current.MainPage.Navigation.NavigationStack.Count));
        }

        // ---- steps ----

        // books with a personal package through the booking page's add command: for oneself, or with the relatives named
        string Book(BookViewModel list, DateTime day, TimeSpan time, string package, params string[] relatives)
        {
            var add = Push<BookAddViewModel>(list.AddCommand);
            // The relatives box is ticked only when names are given, so a booking with no names is
            // for the account holder alone.
            Ui(() => add.Nguoithancheck = relatives.Length > 0);
            foreach (var name in relatives)
                AddRelative(add, name);
            Ui(() =>
            {
                // Single fails the test if no package, or more than one, has that name.
                add.Chon_Goi_Kham = add.BookAddList.Single(p => p.Ten_Loai_Kham == package);
                add.Chonngay = day;
                add.Chongio = time;
            });
            var said = Phone.Alert(add.Them_Lich_Kham);
            // Showing the list again after the alert leaves the list as the current page for the
            // caller's next step.
            Phone.Show();
            return said;
        }

        // adds a relative on the booking page's add-relative page and goes back
        void AddRelative(BookAddViewModel add, string name)
        {
            var info = Push<BookAddInfoViewModel>(add.themcomand);
            Ui(() => { info.Ho_Ten = name; info.Ngay = "1"; info.Thang = "6"; info.Nam = "2015"; info.Selection = "Nữ"; });
            // The relative is saved on the add-relative page before going back, so it is on the
            // booking when the caller continues.
            Assert.Equal("Thêm thành công", Phone.Alert(info.Them));
            Run(info.BackCommand);
        }

        /// <summary>
        /// Builds the time the list shows for an appointment; 5 March 2030 with "09:00 AM" gives
        /// "05/03/2030 09:00 AM".
        /// </summary>
        static string Shown(DateTime day, string time) => day.ToString("dd/MM/yyyy") + " " + time;

        /// <summary>
        /// Counts n days forward and skips Sundays, so the result is never today: from a Saturday,
        /// Workday(1) skips Sunday and gives Monday; n of 0 returns today.
        /// </summary>
        static DateTime Workday(int n)
        {
            var day = DateTime.Today;
            while (n > 0)
            {
                day = day.AddDays(1);
                if (day.DayOfWeek != DayOfWeek.Sunday) n--;
            }
            return day;
        }

        BookViewModel.MedicineReminderModel Row(BookViewModel list, Func<BookViewModel.MedicineReminderModel, bool> match)
        {
            // Waits until the list exists and has a matching row, then returns the first match,
            // read on the UI thread.
            Phone.Until(() => list.ReminderList != null && list.ReminderList.Any(match));
            return Ui(() => list.ReminderList.First(match));
        }

        // pushes the page as its callers do and shows it (the phone then sends it Appearing)
        T Open<T>(Func<Page> page)
        {
            // The page is built on the UI thread and pushed onto the root's navigation stack
            // before it is shown.
            var p = Ui(page);
            Ui(() => Application.Current.MainPage.Navigation.PushAsync(p));
            Phone.Show();
            // The page's binding context is cast to T, so a wrong T fails here with a cast error.
            return (T)Ui(() => p.BindingContext);
        }

        /// <summary>
        /// Runs the command and waits until the current page is bound to a T, then returns that
        /// view model.
        /// </summary>
        T Push<T>(ICommand command, object parameter = null) where T : class
        {
            Run(command, parameter);
            Phone.Until(() => Phone.Current.BindingContext is T);
            return Phone.Vm<T>();
        }

        /// <summary>
        /// Waiting for idle after the command lets everything it started finish before the caller
        /// reads any state.
        /// </summary>
        static void Run(ICommand command, object parameter = null)
        {
            Phone.Do(command, parameter);
            HostPlatform.WaitIdle();
        }

        /// <summary>
        /// View model and control state is read and written only inside HostPlatform.Run, here and
        /// in the Action form below.
        /// </summary>
        static T Ui<T>(Func<T> work) => HostPlatform.Run(work);

        static void Ui(Action work) => HostPlatform.Run(work);
    }
}
