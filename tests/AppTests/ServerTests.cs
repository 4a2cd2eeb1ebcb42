// The app's own services against the clinic server stand-in: log in, register with an OTP, book.
using System.Globalization;
using HealthCare.Models;
using HealthCare.Services.Account;
using HealthCare.Services.Login;
using Newtonsoft.Json;
using Xunit;

namespace AppTests
{
    /// <summary>
    /// Both this class and StartTests are in the "App" collection, so xUnit runs their tests one
    /// after another, never in parallel, as they share the one Phone host and its local session.
    /// </summary>
    [Collection("App")]
    public class ServerTests
    {
        /// <summary>
        /// The reply to a wrong password for an existing account; the lockout test expects it for
        /// each of the first five failures.
        /// </summary>
        const string WrongPassword = "Mật khẩu đăng nhập không chính xác ! ";
        /// <summary>
        /// Expected from the sixth failed attempt of the day onward, and then even for the correct
        /// password.
        /// </summary>
        const string TooManyFailures = "Tài khoản đã đăng nhập sai quá 5 lần trong ngày ! Vui lòng gọi Hotline để được hỗ trợ hoặc Đăng nhập lại vào hôm sau ";
        // BookService is internal to the app: called as its view models call it, through its methods by name
        static readonly Type BookServiceType = typeof(Book_Info_Input).Assembly.GetType("HealthCare.Services.Book.BookService");
        /// <summary>
        /// xUnit builds a new class instance for every test, so each test gets its own BookService;
        /// Book and Bookings call its methods by reflection on this instance.
        /// </summary>
        readonly object bookService = Activator.CreateInstance(BookServiceType);
        readonly ServerFixture server;

        public ServerTests(ServerFixture server)
        {
            this.server = server;
            Phone.Start();   // no app work of the last test left running on the local session
        }

        [Fact]
        public async Task LoginIsAcceptedWithTheRightPasswordAndRefusedOtherwise()
        {
            // An unknown phone number gets a different message from the wrong-password one below.
            Assert.Equal("Tài khoản không tồn tại, Vui lòng kiểm tra lại thông tin ! ", (await server.SignIn("0900000001", "123456")).Mess);
            Assert.Equal(WrongPassword, (await server.SignIn("0912345678", "654321")).Mess);
            // an account the clinic made asks for a password of the user's own at its first login
            Assert.Equal("NonAuthoritative", (await server.SignIn("0987654321", "654321")).Mess);

            Assert.Equal("Success", (await server.SignIn("0912345678", "123456")).Mess);
            // AccountService is given no credentials and reads the patient of the session left by
            // the successful SignIn, so it must follow that line.
            Assert.Equal("Nguyễn Văn An", (await new AccountService().GetData_PatientInfo()).FullName);
        }

        [Fact]
        public async Task RegisteringWithAnOtpThenSettingAPasswordOpensTheAccount()
        {
            const string phone = "0901234567";
            var login = new LoginService();
            var registered = await login.Event_Register(JsonConvert.SerializeObject(new Patients_Info { Phone = phone }));
            Assert.Equal(0, registered.Code);
            // Activation is refused while the OTP is still unconfirmed.
            Assert.NotEqual("Success", (await login.Event_Active(phone, "abc123")).Mess);

            string otp = server.LastOtp(phone);
            // The wrong code is chosen so it always differs from the real one: 000000, or 111111
            // if the real OTP is 000000; a refusal is Code 1, acceptance Code 0.
            Assert.Equal(1, (await login.Event_ConfirmOTP(registered.ID.ToString(), otp == "000000" ? "111111" : "000000")).Code);
            Assert.Equal(0, (await login.Event_ConfirmOTP(registered.ID.ToString(), otp)).Code);
            Assert.Equal("Success", (await login.Event_Active(phone, "abc123")).Mess);

            Assert.Equal("Success", (await server.SignIn(phone, "abc123")).Mess);
            Assert.Equal(phone, (await new AccountService().GetData_PatientInfo()).Phone);
            // The same phone cannot register twice, even after its account is active.
            Assert.Equal("Thông tin đã tồn tại !", (await login.Event_Register(JsonConvert.SerializeObject(new Patients_Info { Phone = phone }))).Mess);
        }

        [Fact]
        public async Task MoreThanFiveWrongPasswordsInADayShutTheAccountForTheDay()
        {
            const string phone = "0907654321";
            var login = new LoginService();
            var registered = await login.Event_Register(JsonConvert.SerializeObject(new Patients_Info { Phone = phone }));
            await login.Event_ConfirmOTP(registered.ID.ToString(), server.LastOtp(phone));
            await login.Event_Active(phone, "abc123");

            // Five wrong passwords are each refused normally; the next wrong one and the right one
            // are both locked out.
            for (int i = 0; i < 5; i++)
                Assert.Equal(WrongPassword, (await server.SignIn(phone, "abc124")).Mess);
            Assert.Equal(TooManyFailures, (await server.SignIn(phone, "abc124")).Mess);
            Assert.Equal(TooManyFailures, (await server.SignIn(phone, "abc123")).Mess);
        }

        [Fact]
        public async Task ABookingIsPutListedAndCancelled()
        {
            Assert.Equal("Success", (await server.SignIn("0912345678", "123456")).Mess);
            var day = DateTime.Today.AddDays(3);
            var input = new Book_Info_Input
            {
                info = new Item_Book_Info_Input { Visit_TypeID = 6, Type = "7", DescriptionHealth = "Đau đầu kéo dài", BookingTime = $"{day.Year}-{day.Month}-{day.Day} 09:30:00", Booking_ResourceID = 2, ID = "0", Booking_StatusID = 1 },
            };
            // Reflection takes positional arguments only, so every parameter after the input is
            // passed explicitly.
            Assert.Equal("Cảm ơn bạn đã đặt lịch hẹn tại phòng khám !", await Book<string>("Dang_ky_lich_kham", input, false, false, null));

            // Single throws on zero or several matches, so the description acts as this booking's
            // key.
            var booked = (await Bookings()).Single(b => b.DescriptionHealth == "Đau đầu kéo dài");
            Assert.Equal(day.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) + " 09:30 AM", booked.BookingTime);
            Assert.Equal(("Khám & Tư Vấn", "Mới Tạo"), (booked.VisitName, booked.BookingStatus));

            Assert.Equal("Đã hủy lịch hẹn", await Book<string>("Huy_Lich_Kham", booked.ID));
            Assert.Equal("Đã Hủy", (await Bookings()).Single(b => b.ID == booked.ID).BookingStatus);
            // A second cancel of the same booking no longer gets the confirmation.
            Assert.NotEqual("Đã hủy lịch hẹn", await Book<string>("Huy_Lich_Kham", booked.ID));
        }

        /// <summary>
        /// Invoke returns the method's Task as object; the cast recovers the typed Task so callers
        /// can await the result.
        /// </summary>
        Task<T> Book<T>(string method, params object[] args) => (Task<T>)BookServiceType.GetMethod(method).Invoke(bookService, args);

        /// <summary>The booking list as the bookings page loads it: local copy cleared, fetched, read.</summary>
        async Task<List<List_Data_Book_Table>> Bookings()
        {
            // Clearing the local copy first means the following read shows a fresh fetch, such as
            // the status after a cancel.
            await (Task)BookServiceType.GetMethod("Delete_Book_Info").Invoke(bookService, null);
            await (Task)BookServiceType.GetMethod("Lay_Danh_Sach_Đat_Kham").Invoke(bookService, null);
            return await Book<List<List_Data_Book_Table>>("GetItems_Book_Async");
        }
    }
}
