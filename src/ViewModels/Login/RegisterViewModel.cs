/*
 * Drives a three-step sign-up by phone number: enter the number, confirm the OTP, then set a
 * password. After the password step the account is activated and signed in, and the app moves to
 * the account screen. The NhapInfo, NhapOTP and TaoPass flags select which step is shown, and the
 * commands advance them only when the server reply indicates success. ID carries the registration
 * ID from the first step into the OTP confirm and resend calls. Every command that calls the
 * server first checks connectivity and shows a snackbar instead when offline.
 */
using CommunityToolkit.Maui.Alerts;
using HealthCare.Models;
using HealthCare.Services.Login;
using HealthCare.Services.Book.Doctor;
using HealthCare.ViewModels;
using HealthCare.Views.Account;
using HealthCare.Views.Login;
using System.Net.NetworkInformation;
using System.Windows.Input;

namespace HealthCare.ViewModels.Login
{
    public class RegisterViewModel : BaseViewModel
    {
        /// <summary>
        /// One LoginService instance serves all commands; RegisterCommand replaces it with a fresh
        /// instance before registering.
        /// </summary>
        private LoginService loginService = new();
        private string id;
        private string sdt;
        private string email;
        private string password;
        private string repassword;
        private bool nhapInfo;
        private bool nhapOTP;
        private string otp;
        private bool taoPass;
        /// <summary>
        /// Each password field has an icon name and a bool flag that change together in the
        /// Hide_Unhide commands. Both start as "hide.png" with the flag true.
        /// </summary>
        private string image_hide_unhide = "hide.png";
        private bool bool_hide_unhide = true;
        private string image_hide_unhide1 = "hide.png";
        private bool bool_hide_unhide1 = true;
        private bool check;
        private bool dky;
        /// <summary>
        /// The two flags choose the starting step, so the view can open at number entry or directly
        /// at OTP entry.
        /// </summary>
        public RegisterViewModel(bool nhapotp, bool nhapinfo)
        {
            NhapOTP = nhapotp;
            NhapInfo = nhapinfo;
            LoginCommand = new Command(async () =>
            {
                // Replacing MainPage discards the registration pages rather than navigating back
                // from them.
                Application.Current!.MainPage = new LoginView();
            });

            Chinhsach_quyenriengtu = new Command(async () =>
            {
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Application.Current!.MainPage!.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
                }
                else
                {
                    Uri url = new Uri("https://clinic.example/chinh-sach-quyen-rieng-tu/");
                    await Browser.Default.OpenAsync(url, BrowserLaunchMode.SystemPreferred);
                }
            });

            ConfirmOTPCommand = new Command(async () =>
            {
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Application.Current!.MainPage!.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
                }
                else
                {
                    // An empty or null OTP is rejected locally with an alert, before any server
                    // call.
                    if (!string.IsNullOrEmpty(OTP))
                    {
                        var response = await loginService.Event_ConfirmOTP(ID, OTP);
                        // Code 0 is treated as success: the view leaves OTP entry and shows
                        // password creation.
                        if (response.Code == 0)
                        {
                            TaoPass = true;
                            NhapOTP = false;
                        }
                        else
                        {
                            await Application.Current.MainPage.DisplayAlert("Thông báo", "Mã OTP chưa đúng ", "Ok");
                        }
                    }
                    else
                    {
                        await Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập mã otp được gửi đến số điện thoại", "Ok");
                    }
                }
            });

            RegisterLoginCommand = new Command(async () =>
            {
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Application.Current!.MainPage!.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
                }
                else
                {
                    // Both checks run before branching, so each may show its own alert. The server
                    // is contacted only when both return true.
                    bool ckpass = Check_Password();
                    bool ckre = Check_RePassword();
                    if (ckpass)
                    {
                        if (ckre)
                        {
                            // Activation and login judge success by comparing the reply's Mess
                            // text with "Success", not by a code.
                            Result_Mess_SendOTP res = await loginService.Event_Active(SDT, Password);
                            if (res.Mess == "Success")
                            {
                                Result_Mess logres = await loginService.EventLogin(SDT, Password);
                                if (logres.Mess == "Success")
                                {
                                    // The doctor list is awaited before the success alert, so the
                                    // alert appears only after that call completes.
                                    await new DoctorService().GetListDoctor();
                                    await Application.Current.MainPage.DisplayAlert("Thông báo", "Đăng ký thành công", "Ok");
                                    // The account screen replaces the main page, so the sign-up
                                    // pages cannot be reached by going back.
                                    Application.Current.MainPage = new AccountInfoView();
                                }
                                else
                                {
                                    await Application.Current.MainPage.DisplayAlert("Thông báo", logres.Mess, "Ok");
                                }
                            }
                            else
                            {
                                await Application.Current.MainPage.DisplayAlert("Thông báo", res.Mess, "Ok");
                            }
                        }
                    }
                }
            });

            ResendOTPCommand = new Command(async () =>
            {
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Application.Current!.MainPage!.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
                }
                else
                {
                    // Resend relies on the ID stored by a successful RegisterCommand; before that,
                    // ID is null. The server's message is shown whatever the outcome.
                    Result_Mess_SendOTP res = await loginService.Event_ReSendNewOTP(ID);
                    await Application.Current.MainPage.DisplayAlert("Thông báo", res.Mess, "Ok");
                }
            });

            RegisterCommand = new Command(async () =>
            {
                if (Connectivity.Current.NetworkAccess != NetworkAccess.Internet)
                {
                    await Application.Current!.MainPage!.DisplaySnackbar("Vui lòng kết nối mạng", null, "OK");
                }
                else
                {
                    // Check_Phone shows its own alert on failure, so nothing else is shown here
                    // when it returns false.
                    if (Check_Phone())
                    {
                        loginService = new LoginService();
                        var patients_info = new Patients_Info
                        {
                            Phone = SDT,
                        };
                        // Only Phone is filled in before the object is serialized to JSON with
                        // Newtonsoft and sent for registration.
                        var item = Newtonsoft.Json.JsonConvert.SerializeObject(patients_info);
                        Result_Mess_Register rs = await loginService.Event_Register(item);
                        // The server message is shown in every case. Only on Code 0 does the view
                        // move to OTP entry and keep the returned ID as a string for later calls.
                        await Application.Current.MainPage.DisplayAlert("Thông báo", rs.Mess, "Ok");
                        if (rs.Code == 0)
                        {
                            NhapOTP = true;
                            NhapInfo = false;
                            ID = rs.ID.ToString();
                        }
                    }
                }
            });

            Hide_Unhide = new Command(async () =>
            {
                // The current icon name decides the direction: "hide.png" switches to "view.png"
                // with the flag false, and any other name switches back to "hide.png" with the
                // flag true.
                if (Image_Hide_Unhide == "hide.png")
                {
                    Bool_Hide_Unhide = false;
                    Image_Hide_Unhide = "view.png";
                }
                else
                {
                    Image_Hide_Unhide = "hide.png";
                    Bool_Hide_Unhide = true;
                }
            });

            Hide_Unhide1 = new Command(async () =>
            {
                if (Image_Hide_Unhide1 == "hide.png")
                {
                    Bool_Hide_Unhide1 = false;
                    Image_Hide_Unhide1 = "view.png";
                }
                else
                {
                    Image_Hide_Unhide1 = "hide.png";
                    Bool_Hide_Unhide1 = true;
                }
            });
        }

        public ICommand LoginCommand { get; private set; }
        public ICommand RegisterCommand { get; private set; }
        public ICommand ConfirmOTPCommand { get; private set; }
        public ICommand ResendOTPCommand { get; private set; }
        public ICommand RegisterLoginCommand { get; private set; }
        public ICommand Chinhsach_quyenriengtu { get; private set; }
        public ICommand Hide_Unhide { get; private set; }
        public ICommand Hide_Unhide1 { get; private set; }

        public string ID
        {
            get => id;
            set
            {
                SetProperty(ref id, value);
            }
        }

        public string SDT
        {
            get => sdt;
            set
            {
                SetProperty(ref sdt, value);
            }
        }
        public string Email
        {
            get => email;
            set
            {
                SetProperty(ref email, value);
            }
        }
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
        public bool NhapInfo
        {
            get => nhapInfo;
            set
            {
                SetProperty(ref nhapInfo, value);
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
        public string Image_Hide_Unhide
        {
            get => image_hide_unhide;
            set
            {
                SetProperty(ref image_hide_unhide, value);
            }
        }

        public bool Bool_Hide_Unhide
        {
            get => bool_hide_unhide;
            set
            {
                this.SetProperty(ref bool_hide_unhide, value);
            }
        }

        public string Image_Hide_Unhide1
        {
            get => image_hide_unhide1;
            set
            {
                SetProperty(ref image_hide_unhide1, value);
            }
        }

        public bool Bool_Hide_Unhide1
        {
            get => bool_hide_unhide1;
            set
            {
                this.SetProperty(ref bool_hide_unhide1, value);
            }
        }

        /// <summary>
        /// Every set of Check also sets DKy to the same value; for example, setting Check to true
        /// sets DKy to true.
        /// </summary>
        public bool Check
        {
            get => check;
            set
            {
                SetProperty(ref check, value);
                if (check)
                {
                    DKy = true;
                }
                else
                {
                    DKy = false;
                }
            }
        }

        public bool DKy
        {
            get => dky;
            set
            {
                SetProperty(ref dky, value);
            }
        }

        /// <summary>
        /// Passes only if SDT is non-empty, exactly 10 characters long and accepted by
        /// int.TryParse. For example, "0900000001" has length 10 and parses as 900000001. Each
        /// failure shows its own alert and returns false.
        /// </summary>
        public bool Check_Phone()
        {
            bool rs = false;
            if (!string.IsNullOrEmpty(SDT))
            {
                if (SDT.Length == 10)
                {
                    if (int.TryParse(SDT, out _))
                    {
                        rs = true;
                    }
                    else
                    {
                        // Alerts in these checks are started without being awaited, so the method
                        // returns its result while the alert is still open.
                        _ = Application.Current.MainPage.DisplayAlert("Thông báo", "Không đúng định dạng số điện thoại ", "Ok");
                    }

                }
                else
                {
                    _ = Application.Current.MainPage.DisplayAlert("Thông báo", "Không đúng định dạng số điện thoại ", "Ok");
                }
            }
            else
            {
                _ = Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập số điện thoại ", "Ok");
            }
            return rs;
        }
        /// <summary>
        /// Returns false without an alert when the trimmed email ends with a dot. An empty value
        /// shows an alert and returns false, and any other value returns true.
        /// </summary>
        public bool Check_Email()
        {
            bool result = false;
            if (!string.IsNullOrEmpty(Email))
            {
                if (email.Trim().EndsWith("."))
                {
                    return false;
                }
                try
                {
                    result = true;
                }
                catch
                {
                    _ = Application.Current.MainPage.DisplayAlert("Thông báo", "Sai định dạng email", "Ok");
                }
            }
            else
            {
                _ = Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập thông tin email", "Ok");
            }
            return result;
        }
        /// <summary>
        /// Requires a non-empty Password that equals RePassword, and shows a different alert for
        /// each failure.
        /// </summary>
        public bool Check_Password()
        {
            bool result = false;
            if (!string.IsNullOrEmpty(Password))
            {
                if (Password == RePassword)
                {
                    result = true;
                }
                else
                {
                    _ = Application.Current.MainPage.DisplayAlert("Thông báo", "Mật khẩu không khớp", "Ok");
                }
            }
            else
            {
                _ = Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập mật khẩu", "Ok");
            }
            return result;
        }

        /// <summary>
        /// Applies the same equality test as Check_Password but tests RePassword for emptiness, so
        /// an empty confirmation gets its own prompt. A mismatch yields the same alert from both
        /// checks.
        /// </summary>
        public bool Check_RePassword()
        {
            bool result = false;
            if (!string.IsNullOrEmpty(RePassword))
            {
                if (Password == RePassword)
                {
                    result = true;
                }
                else
                {
                    _ = Application.Current.MainPage.DisplayAlert("Thông báo", "Mật khẩu không khớp", "Ok");
                }
            }
            else
            {
                _ = Application.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập lại mật khẩu", "Ok");
            }
            return result;
        }

    }
}
