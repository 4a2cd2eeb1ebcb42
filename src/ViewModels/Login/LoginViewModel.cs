/*
 * Backs the login screen: it holds the phone number and password the view binds to, two opposite
 * busy flags, and a show/hide toggle for the password field. On construction it reads any stored
 * login record; if that record is dated today it replaces the main page with AppShell, otherwise
 * it deletes the record. LoginCommand checks for internet and non-empty input, calls
 * Delete_Info_Login, then calls EventLogin. On success it loads the doctor list and opens
 * AppShell; on a "NonAuthoritative" reply it activates the account and opens the change-password
 * page. The register and forgotten-password commands only replace the main page.
 */
using HealthCare.Models;
using CommunityToolkit.Maui.Alerts;
using System.Windows.Input;
using Application = Microsoft.Maui.Controls.Application;
using Command = Microsoft.Maui.Controls.Command;
using HealthCare.Services.Login;
using HealthCare.Services.Book.Doctor;

namespace HealthCare.ViewModels.Login
{
    public class LoginViewModel : BaseViewModel
    {
        /// <summary>
        /// A new instance is created in Initialize and again on every LoginCommand run, so no
        /// service object is reused between attempts.
        /// </summary>
        private LoginService loginService;

        private DoctorService doctorService;

        /// <summary>
        /// Phone number as typed; it is sent as the first argument to EventLogin and Event_Active.
        /// </summary>
        private string sdt;
        private string password;
        /// <summary>
        /// Load and Done_Load are always set together as opposites: true/false while a login call
        /// is in flight, false/true otherwise.
        /// </summary>
        private bool load;
        private bool done_load;
        #region set value
        public string Image_Hide_Unhide
        {
            // Hide_Unhide reads this image name to decide which way to switch, so it must stay in
            // step with Bool_Hide_Unhide.
            get => image_hide_unhide;
            // set where you need to
            set
            {
                SetProperty(ref image_hide_unhide, value);
            }
        }
        public bool Bool_Hide_Unhide
        {
            get => bool_hide_unhide;
            // set where you need to
            set
            {
                SetProperty(ref bool_hide_unhide, value);
            }
        }
        public string SDT
        {
            get => sdt;
            // set where you need to
            set
            {
                SetProperty(ref sdt, value);
            }
        }

        public string Password
        {
            get => password;
            // set where you need to
            set
            {
                SetProperty(ref password, value);
            }
        }

        public string AuthToken
        {
            get => accessToken;
            // set where you need to
            set
            {
                SetProperty(ref accessToken, value);
            }
        }

        public bool Load
        {
            get => load;
            // set where you need to
            set
            {
                SetProperty(ref load, value);
            }
        }

        public bool Done_Load
        {
            get => done_load;
            // set where you need to
            set
            {
                SetProperty(ref done_load, value);
            }
        }
        #endregion

        // Login 
        public ICommand LoginCommand { get; private set; }

        // Login With Email
        public ICommand LoginEmailCommand { get; private set; }

        //Register
        public ICommand RegisterCommand { get; private set; }

        // QuenPass
        public ICommand QuenPass { get; private set; }

        //Ẩn Show PassWord
        public ICommand Hide_Unhide { get; private set; }

        /// <summary>
        /// The start state pairs the "hide.png" icon with a true flag; Hide_Unhide flips both
        /// together.
        /// </summary>
        private string image_hide_unhide = "hide.png";
        private bool bool_hide_unhide = true;

        #region Fix
        //-------------

        private string accessToken = string.Empty;

        #endregion
        public LoginViewModel()
        {
            // Start idle, before any command has run.
            Load = false;
            Done_Load = true;


            // Login var Value is SDT and Password
            LoginCommand = new Command(async () =>
            {
                // Without internet only a snackbar is shown, and the busy flags are left idle.
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Microsoft.Maui.Controls.Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                }
                else
                {
                    // Only connect NetWork DBHOST API

                    Load = true;
                    Done_Load = false;
                    #region Call Login Service 
                    // Both services are created fresh on every tap.
                    loginService = new LoginService();
                    doctorService = new DoctorService();
                    #endregion

                    #region Interactive_With_Api
                    if (!string.IsNullOrEmpty(this.SDT) && !string.IsNullOrEmpty(this.Password))
                    {

                        // Delete_Info_Login runs before the attempt, whatever the outcome turns
                        // out to be.
                        loginService.Delete_Info_Login();
                        var login_result = await loginService.EventLogin(this.SDT, this.Password);

                        // The reply is matched by its Mess text: the Success enum name, the
                        // literal "NonAuthoritative", or anything else, which is shown to the user
                        // as the message.
                        if (login_result.Mess == HealthCare.Mess.status.Success.ToString())
                        {
                            // The doctor list is awaited before AppShell replaces the page.
                            await doctorService.GetListDoctor();
                            Application.Current.MainPage = new AppShell();
                        }
                        else if (login_result.Mess == "NonAuthoritative")
                        {
                            await Application.Current.MainPage.DisplayAlert("Thông báo", "Để kích hoạt tài khoản.Bạn hãy tạo mật khẩu cho những lần đăng nhập kế tiếp", "Ok");
                            // The account is activated with the password just entered and the
                            // doctor list is fetched; then ChangePassView(false) replaces the page
                            // so a new password can be set.
                            await loginService.Event_Active(this.SDT, this.Password);
                             await doctorService.GetListDoctor();
                            Application.Current.MainPage = new Views.Account.ChangePassView(false);
                        }
                        else
                        {
                            await Application.Current.MainPage.DisplayAlert("Thông báo", login_result.Mess, "Ok");
                        }
       
                        // This runs after every reply branch, even when the page has already been
                        // replaced.
                        Load = false;
                        Done_Load = true;
                    }
                    else
                    {
                        // Empty phone or password: the flags are reset before the alert and no
                        // service call is made.
                        Load = false;
                        Done_Load = true;
                        await Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập đủ thông tin", "Ok");
                    }
                    #endregion
                }
            });

            // Register 
            RegisterCommand = new Command(() =>
            {
                Application.Current.MainPage = new Views.Login.RegisterView(false,true);
            });

            // Thay đổi  và kiểm tra mật khẩu qua OTP
            QuenPass = new Command(() =>
            {
                Application.Current.MainPage = new Views.Login.QuenPassView();
            });

           
            Hide_Unhide = new Command(() =>
            {
                // "hide.png" switches to flag false and icon "view.png"; any other icon switches
                // back to "hide.png" and true.
                if (this.Image_Hide_Unhide == "hide.png")
                {
                    this.Bool_Hide_Unhide = false;
                    Image_Hide_Unhide = "view.png";
                }
                else
                {
                    Image_Hide_Unhide = "hide.png";
                    this.Bool_Hide_Unhide = true;
                }
            });

            // Initialize is async void and not awaited, so it can replace MainPage after the
            // constructor has returned.
            Initialize();

        }




        // -- Initialize
        public async void Initialize()
        {
            this.loginService = new LoginService();
            var info_Login = await loginService.GetInfo_Login_Async();


            // A null record means nothing was saved, and nothing happens.
            if (info_Login != null)
            {
                if (!string.IsNullOrEmpty(info_Login.NgayLogin))
                {
                    // The saved NgayLogin must equal today's date formatted by ToShortDateString
                    // under the current culture. For example, a record saved yesterday fails this
                    // test and is deleted, so a fresh login is needed.
                    if(info_Login.NgayLogin == DateTime.Now.ToShortDateString())
                    {
                        Application.Current.MainPage = new AppShell();
                    }
                    else
                    {
                        loginService.Delete_Info_Login();
                    }
                }else
                {
                    // A record with an empty date is deleted as well.
                    loginService.Delete_Info_Login();
                }
            }
            await Task.CompletedTask;
        }
    }
}
