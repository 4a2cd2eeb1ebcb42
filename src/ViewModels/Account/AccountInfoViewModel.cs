/*
 * Loads patient details from AccountService into bindable properties, checks them and sends edits
 * back. The constructor first calls Init, which fills the properties when a network connection
 * exists, and then creates the two commands. Cap_Nhat checks the name, birth date and gender,
 * packs the properties into a Data_Update_Patient_Info and shows the service's reply.
 * TapBackCommand fetches the record again and leaves the page only when that record has a name or
 * a sex. Dates and the sex text are written in forms that Init can read back.
 */
using CommunityToolkit.Maui.Alerts;
using HealthCare.Models;
using HealthCare.Services.Account;
using System;
using System.Globalization;
using System.Threading.Tasks;
using System.Windows.Input;

namespace HealthCare.ViewModels.Account
{
    public class AccountInfoViewModel : BaseViewModel
    {
        private string ho_ten ;
        private string dia_chi;
        private string sdt;
        private string cccd;
        /// <summary>
        /// Both dates start at the current time. For Ngay_Sinh, Cap_Nhat treats that default as no
        /// birth date chosen, because it compares only the date part.
        /// </summary>
        private DateTime ngay_cap = DateTime.Now;
        private DateTime ngay_sinh = DateTime.Now;
        /// <summary>
        /// Init sets Nam and Nu from the stored sex text. When neither is true, Cap_Nhat refuses to
        /// save; when Nam is true, it wins over Nu.
        /// </summary>
        private bool nam;
        private bool nu;
        private string email;

        public string Ho_Ten
        {
            get => ho_ten;
            set => SetProperty(ref ho_ten, value);
        }

        public string Dia_Chi
        {
            get => dia_chi;
            set => SetProperty(ref dia_chi, value);
        }

        public string SDT
        {
            get => sdt;
            set => SetProperty(ref sdt, value);
        }

        public string CCCD
        {
            get => cccd;
            set => SetProperty(ref cccd, value);
        }

        public DateTime Ngay_Cap
        {
            get => ngay_cap;
            set => SetProperty(ref ngay_cap, value);
        }

        public DateTime Ngay_Sinh
        {
            get => ngay_sinh;
            set => SetProperty(ref ngay_sinh, value);

        }

        public bool Nam
        {
            get => nam;
            set => SetProperty(ref nam, value);
        }

        public bool Nu
        {
            get => nu;
            set => SetProperty(ref nu, value);
        }
        public string Email
        {
            get => email;
            set => SetProperty(ref email, value);
        }
        public ICommand TapBackCommand { get; private set; }

        public ICommand Cap_Nhat { get; private set; }
        AccountService accountService = new AccountService();

        public AccountInfoViewModel()
        {
            // Init runs before the commands exist. When online, it has no await, so the properties
            // are filled before the constructor goes on. When offline, it returns at the snackbar
            // await and the constructor continues.
            Init();
            TapBackCommand = new Command(async () =>
            {
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                }
                else 
                {
                    // The record is fetched again rather than read from the properties, so leaving
                    // depends on what the service has stored, not on unsaved edits.
                    var check = await accountService.GetData_PatientInfo();
                    if (check != null)
                    {
                        // A non-empty name or a non-empty sex is enough to pop the page. A null
                        // record, or one with both empty, keeps the user here with an alert.
                        if (!string.IsNullOrEmpty(check.FullName) || !string.IsNullOrEmpty(check.Sex))
                        {
                            await Application.Current.MainPage.Navigation.PopAsync();
                        }
                        else
                        {
                            await Application.Current.MainPage.DisplayAlert("Thông báo", $"Vui lòng nhập đầy đủ thông tin", "Ok");
                        }
                    }
                    else
                    {
                        await Application.Current.MainPage.DisplayAlert("Thông báo", $"Vui lòng nhập đầy đủ thông tin", "Ok");
                    }
                }
              
            });

            Cap_Nhat = new Command(async () =>
            {
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                }
                else if(string.IsNullOrEmpty(Ho_Ten)){
                    await Application.Current.MainPage.DisplayAlert("Thông báo", $"Vui lòng nhập họ và tên ", "Ok");
                }
                else if (Ngay_Sinh.Date == DateTime.Now.Date)
                {
                    await Application.Current.MainPage.DisplayAlert("Thông báo", $"Vui lòng chọn ngày sinh ", "Ok");
                }
                else if (!Nam && !Nu) {
                    await Application.Current.MainPage.DisplayAlert("Thông báo", $"Vui lòng chọn giới tính ", "Ok");
                }
                else
                {
                    Data_Update_Patient_Info model = new Data_Update_Patient_Info();
                    model.phone = SDT;
                    model.fullName = Ho_Ten;
                    model.idCard = !string.IsNullOrEmpty(CCCD) ? CCCD : "";
                    // Both dates go out as a two-digit day and month and a four-digit year with
                    // invariant digits. For example, 5 March 1990 becomes 05/03/1990, and
                    // ParseDate's d/M/yyyy pattern reads that back as the same day.
                    model.isuseDateCard = !string.IsNullOrEmpty(Ngay_Cap.ToString()) ?Ngay_Cap.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture):"";
                    model.birthday = Ngay_Sinh.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture);
                    // These two literals match the ones Init compares against, including the
                    // trailing space of the second. Changing one side alone would leave both
                    // gender flags false on the next load.
                    model.sex = Nam ? "Nam" : "Nữ ";
                    model.address = Dia_Chi;
                    model.email= Email;
                    var check = await accountService.UpdatePatient_Info(model);
                    await Application.Current.MainPage.DisplayAlert("Thông báo", check, "Ok");
                }
                    
            });
        }
        /// <summary>
        /// Task.Run(...).Result blocks the calling thread until GetData_PatientInfo completes. A
        /// null record leaves every property at its previous value.
        /// </summary>
        public async void Init()
        {
            if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
            {
                await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
            }
            else { 
                accountService = new AccountService();
                var date = DateTime.Now;
                var model = Task.Run(async () =>
                {
                    return await accountService.GetData_PatientInfo();
                }
                ).Result;
                if (model != null)
                {
                    Ho_Ten = !string.IsNullOrEmpty(model.FullName) ? model.FullName : "";
                    Dia_Chi = model.Address;
                    CCCD = model.IDCard;
                    SDT = model.Phone;
                    // Each flag needs an exact match. Any other sex text, including the second
                    // value without its trailing space, leaves both flags false.
                    Nam = model.Sex == "Nam";
                    Nu = model.Sex == "Nữ ";
                    // An empty birthday falls back to today, which Cap_Nhat then reports as
                    // unchosen; day/month/year text is read first, and any other text is read
                    // with the current culture, which throws on text it cannot read.
                    Ngay_Sinh = !string.IsNullOrEmpty(model.Birthday) ? ParseDate(model.Birthday) : date;
                    Ngay_Cap = !string.IsNullOrEmpty(model.IsuseDateCard) ? ParseDate(model.IsuseDateCard) : date;
                    Email= model.Email;
                }
            }
        }

        /// <summary>
        /// For example, 7/4/2021 gives 7 April 2021 on any device culture, while 12/31/2000 fails
        /// the exact pattern (month 31) and goes to culture parsing.
        /// </summary>
        private static DateTime ParseDate(string text)
        {
            return DateTime.TryParseExact(text, "d/M/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, out var parsed)
                ? parsed
                : DateTime.Parse(text);
        }
    }
}
