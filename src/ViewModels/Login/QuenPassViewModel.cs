/*
 * Drives the forgotten-password flow through three stages shown by bool flags: QuenPass for phone
 * entry, NhapOTP for code entry and TaoPass for the new password. SendOTPCommand validates the
 * phone, checks that it is registered, requests an OTP, stores the returned ID, and moves from the
 * phone stage to the code stage. ConfirmOTPCommand sends that ID with the typed code and moves to
 * the password stage when the reply Code is 0; ResendOTPCommand reuses the same ID.
 * RegisterLoginCommand checks both password fields, activates the account with the new password,
 * logs in, loads the doctor list and opens AppShell. Two independent show/hide toggles serve the
 * two password fields.
 */
using CommunityToolkit.Maui.Alerts;
using Application = Microsoft.Maui.Controls.Application;
using Command = Microsoft.Maui.Controls.Command;
using HealthCare.Services.Login;
using HealthCare.Services.Book.Doctor;
using System.Windows.Input;

namespace HealthCare.ViewModels.Login
{
    public class QuenPassViewModel : BaseViewModel
    {
        /// <summary>
        /// One instance is shared by all commands until RegisterLoginCommand replaces it with a new
        /// one.
        /// </summary>
        private LoginService loginService = new LoginService();

        private string sdt;
        /// <summary>
        /// Stage flags: the constructor starts with QuenPass true and NhapOTP false, and TaoPass
        /// begins false by default.
        /// </summary>
        private bool quenpass;
        private bool nhapOTP;
        /// <summary>
        /// Request ID taken from Event_SendOTP. Both ConfirmOTPCommand and ResendOTPCommand send
        /// it, so it stays null until a send has run.
        /// </summary>
        private string id;
        private string otp;
        private bool taoPass;
        private string password;
        private string repassword;
        /// <summary>
        /// There are two independent pairs of icon name and flag; Hide_Unhide flips only the first
        /// pair and Hide_Unhide1 flips only the second.
        /// </summary>
        private string image_hide_unhide = "hide.png";
        private bool bool_hide_unhide = true;
        private string image_hide_unhide1 = "hide.png";
        private bool bool_hide_unhide1 = true;

        #region Set Value
        public string Image_Hide_Unhide
        {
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

        public string Image_Hide_Unhide1
        {
            get => image_hide_unhide1;
            // set where you need to
            set
            {
                SetProperty(ref image_hide_unhide1, value);
            }
        }
        public bool Bool_Hide_Unhide1
        {
            get => bool_hide_unhide1;
            // set where you need to
            set
            {
                SetProperty(ref bool_hide_unhide1, value);
            }
        }

        #region Check QuenPass or OTP
        /// <summary>
        /// Validated by Check_Phone before any network call, then reused by RegisterLoginCommand
        /// for activation and login.
        /// </summary>
        public string SDT
        {
            get => sdt;
            set
            {
                SetProperty(ref sdt, value);
            }
        }

        public bool QuenPass
        {
            get => quenpass;
            set
            {
                SetProperty(ref quenpass, value);
            }
        }

        public bool NhapOTP
        {
            get => nhapOTP;
            set
            {
                SetProperty(ref nhapOTP, value);
            }
        }
        #endregion

        #region Value Send OTP
        public string ID
        {
            get => id;
            set
            {
                SetProperty(ref id, value);
            }
        }
        public string OTP
        {
            get => otp;
            set
            {
                SetProperty(ref otp, value);
            }
        }

        public bool TaoPass
        {
            get => taoPass;
            set
            {
                SetProperty(ref taoPass, value);
            }
        }
        #endregion

        #region Value RePassword
        public string Password
        {
            get => password;
            set
            {
                SetProperty(ref password, value);
            }
        }

        public string RePassword
        {
            get => repassword;
            set
            {
                SetProperty(ref repassword, value);
            }
        }
        #endregion
        #endregion

        // Login
        public ICommand Login { get; private set; }

        // Register
        public ICommand RegisterCommand { get; private set; }

        // SendOTPCommand
        public ICommand SendOTPCommand { get; private set; }

        // ConfirmCommand
        public ICommand ConfirmOTPCommand { get; private set; }

        // ResendOTPCommand
        public ICommand ResendOTPCommand { get; private set; }

        // RegisterLoginCommand
        public ICommand RegisterLoginCommand { get; private set; }

        //Ẩn Show PassWord bool_hide_unhide_register
        public ICommand Hide_Unhide { get; private set; }

        //Ẩn Show PassWord bool_hide_unhide1_register
        public ICommand Hide_Unhide1 { get; private set; }

        public QuenPassViewModel()
        {
            // Start at the phone-entry stage.
            QuenPass = true;
            NhapOTP = false;

            // Opens a new LoginView; nothing typed on this page is carried over to it.
            this.Login = new Command(() =>
            {
                Application.Current.MainPage = new Views.Login.LoginView();
            });

            // Register
            RegisterCommand = new Command(() =>
            {
                Application.Current.MainPage = new Views.Login.RegisterView(false,true);
            });

            // Check SDT has Register ? Then Send OTP
            SendOTPCommand = new Command(async() =>
            {
                // Each network command first checks for internet and shows only a snackbar when it
                // is missing.
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                }
                else {
                    // Check_Phone shows its own alert when it fails, so nothing more is shown here
                    // when it returns false.
                    if (Check_Phone())
                    {
                        // The reply string is compared with the Success enum name; any other value
                        // is treated as an unregistered phone.
                        var check_Phone_Register = await loginService.Check_Partient_Info(this.SDT);

                        if (check_Phone_Register == HealthCare.Mess.status.Success.ToString())
                        {
                            // Call API Send OTP Code and Confirm if OTP Success >> Register
                            // API SendOTP

                            var result_SendOTP = await loginService.Event_SendOTP(this.SDT);

                            // Nếu thành công 
                            this.ID = result_SendOTP.ID.ToString();
                            // The view moves from phone entry to code entry; ID, set just above
                            // from the send result, is what the confirm and resend commands use.
                            this.QuenPass = false;
                            this.NhapOTP = true;
                        }
                        else
                        {
                            await Application.Current.MainPage.DisplayAlert("Thông báo", "Số điện thoại chưa được đăng ký", "Ok");
                        }
                    }
                }
            });

            // Confirm OTP When Change Password
            ConfirmOTPCommand = new Command(async () =>
            {
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                }
                else
                {
                    // An empty code is rejected locally without calling the service.
                    if (!string.IsNullOrEmpty(this.OTP))
                    {
                        // SendOTP to Interactive Api
                        var event_ConfirmOTP = await loginService.Event_ConfirmOTP(this.ID, this.OTP);

                        // Code 0 is the only value treated as accepted, and it moves the view from
                        // code entry to password creation. Any other value shows the wrong-code
                        // alert and keeps the user at code entry.
                        if (event_ConfirmOTP.Code == 0)
                        {
                            this.TaoPass = true;
                            this.NhapOTP = false;
                        }
                        else
                        {
                            await Application.Current.MainPage.DisplayAlert("Thông báo", "Mã OTP không đúng", "Ok");
                        }
                    }
                    else
                    {
                        await Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập mã otp được gửi đến số điện thoại", "Ok");
                    }
                }

            });

            // Resend OTP 
            ResendOTPCommand = new Command(async () =>
            {
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                }
                else
                {
                    // Resends using the stored ID and shows whatever Mess the service returns,
                    // success or not.
                    var result_ReSendOTP = await loginService.Event_ReSendNewOTP(this.ID);
                    await Application.Current.MainPage.DisplayAlert("Thông báo", result_ReSendOTP.Mess, "Ok");
                }
            });

            // Register 
            RegisterLoginCommand = new Command(async () =>
            {
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Application.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");
                }
                else
                {
                    // A fresh LoginService replaces the shared one from here on.
                    loginService = new LoginService();
                    // Both checks run before the test, so each can show its own alert; a mismatch,
                    // for example, raises the mismatch alert from both.
                    bool ischeck_pass = Check_Password();
                    bool ischeck_repass = Check_RePassword();

                    // Continues only when both checks pass; otherwise this generic alert follows
                    // any alerts already raised by the checks.
                    if (ischeck_pass && ischeck_repass != false)
                    {
                        // Activation with the new password must report Success before login is
                        // tried with the same phone and password.
                        var result = await loginService.Event_Active(this.SDT, this.Password);
                        if (result.Mess == HealthCare.Mess.status.Success.ToString())
                        {
                            // A failed login here shows the service message and leaves the user on
                            // this page, with the account already activated.
                            var login_result = await loginService.EventLogin(this.SDT, this.Password);

                            if (login_result.Mess == HealthCare.Mess.status.Success.ToString())
                            {
                                // A new DoctorService loads the doctor list before AppShell
                                // becomes the main page.
                                await new DoctorService().GetListDoctor();
                                Application.Current.MainPage = new AppShell();
                            }
                            else
                            {
                                await Application.Current.MainPage.DisplayAlert("Thông báo", login_result.Mess, "Ok");
                            }
                        }
                        else
                        {
                            await Application.Current.MainPage.DisplayAlert("Thông báo", result.Mess, "Ok");
                        }
                    }
                    else
                    {
                        await Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập đủ thông tin", "Ok");
                    }
                }
            });

            // Ẩn or Hiện Mật Khẩu 
            Hide_Unhide = new Command(() =>
            {
                // Same switch as the login screen: "hide.png" gives flag false and "view.png";
                // anything else restores "hide.png" and true.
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

            // Ẩn or Hiện RePassword
            Hide_Unhide1 = new Command(() =>
            {
                // Same toggle for the second pair; it never touches the first.
                if (this.Image_Hide_Unhide1 == "hide.png")
                {
                    this.Bool_Hide_Unhide1 = false;
                    Image_Hide_Unhide1 = "view.png";
                }
                else
                {
                    Image_Hide_Unhide1 = "hide.png";
                    this.Bool_Hide_Unhide1 = true;
                }
            });


        }


        // Check SDT 
        public bool Check_Phone()
        {
            // Returns true only for a non-empty, 10-character string that int.TryParse accepts;
            // each failing case shows an alert and returns false.
            bool check_phone = false;

            if (!string.IsNullOrEmpty(this.SDT))
            {
                if (this.SDT.Length == 10)
                {
                    
                        int number;

                        // Ten digits fit in an int only up to 2147483647, so a number such as
                        // 3000000000 fails here and is rejected, while one starting with 0,
                        // such as 0912345678, passes.
                        if (int.TryParse(this.SDT, out number))
                        {
                            check_phone = true;
                        }
                        else
                        {
                            // The alerts in these checks are not awaited, so the method returns
                            // its result while the alert is still open.
                            Application.Current.MainPage.DisplayAlert("Thông báo", "Không đúng định dạng số điện thoại ", "Ok");
                        }

     
                }
                else
                {
                    Application.Current.MainPage.DisplayAlert("Thông báo", "Không đúng định dạng số điện thoại ", "Ok");
                }
            }
            else
            {
                Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập số điện thoại ", "Ok");
            }

            return check_phone;
        }

        // Check Pass
        public bool Check_Password()
        {
            // True only when Password is non-empty and equals RePassword, so an empty RePassword
            // with a filled Password fails here as a mismatch.
            bool check_pass = false;

            if (!string.IsNullOrEmpty(this.Password))
            {

                if (this.Password == this.RePassword)
                {
                    check_pass = true;
                }
                else
                {
                    Application.Current.MainPage.DisplayAlert("Thông báo", "Mật khẩu không khớp", "Ok");
                }

            }
            else
            {
                Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập mật khẩu", "Ok");
            }
            return check_pass;
        }

        // Check RePassword
        public bool Check_RePassword()
        {
            // Mirror of Check_Password keyed on RePassword: an empty RePassword gets its own
            // prompt, otherwise the two fields must match.
            bool check_repass = false;

            if (!string.IsNullOrEmpty(this.RePassword))
            {
                if (this.Password == this.RePassword)
                {
                    check_repass = true;
                }
                else
                {
                    Application.Current.MainPage.DisplayAlert("Thông báo", "Mật khẩu không khớp", "Ok");
                }
            }
            else
            {
                Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập lại mật khẩu", "Ok");
            }
            return check_repass;
        }
    }
}
