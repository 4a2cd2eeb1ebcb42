/*
 * Changes the user's password. There are three entries: the current password and the new one
 * entered twice. Each entry has its own show or hide toggle. Update_Password checks connectivity
 * and the inputs, then calls AccountService. When FirstLogin is false and the exact success
 * message comes back, it logs in again with the new password through LoginService and replaces the
 * root page with AppShell. When FirstLogin is true the page stays in place, and only in that case
 * does Back pop it.
 */
using CommunityToolkit.Maui.Alerts;
using HealthCare.Services.Account;
using HealthCare.Services.Login;
using System.Windows.Input;

namespace HealthCare.ViewModels.Account
{
    public class ChangePassViewModel : BaseViewModel
    {
        AccountService accountService = new AccountService();
        LoginService loginService = new LoginService();

        private string password;
        public string Password
        {
            get => password;
            set => SetProperty(ref password, value);
        }
        private string passwordnew;
        public string PasswordNew
        {
            get => passwordnew;
            set => SetProperty(ref passwordnew, value);
        }
        private string passwordnew2;
        public string PasswordNew2
        {
            get => passwordnew2;
            set => SetProperty(ref passwordnew2, value);
        }
        public ICommand TapBackCommand { get; private set; }

        public ICommand Update_Password { get; private set; }


        private bool firstlogin;
        /// <summary>
        /// AccountViewModel opens this page with true. This flag decides both whether Back pops the
        /// page and whether a successful change triggers a fresh login.
        /// </summary>
        public bool FirstLogin
        {
            get => firstlogin;
            set => SetProperty(ref firstlogin, value);
        }
        /// <summary>
        /// The image name doubles as the toggle state, and the matching Bool_Hide_Unhide flag,
        /// which starts true, flips together with it.
        /// </summary>
        private string image_hide_unhide = "hide.png";
        public string Image_Hide_Unhide
        {
            get => image_hide_unhide;
            set => SetProperty(ref image_hide_unhide, value);
        }

        private string image_hide_unhide1 = "hide.png";
        public string Image_Hide_Unhide1
        {
            get => image_hide_unhide1;
            set => SetProperty(ref image_hide_unhide1, value);
        }
        private string image_hide_unhide2 = "hide.png";
        public string Image_Hide_Unhide2
        {
            get => image_hide_unhide2;
            set => SetProperty(ref image_hide_unhide2, value);
        }
        private bool bool_hide_unhide = true;
        public bool Bool_Hide_Unhide
        {
            get => bool_hide_unhide;
            set => SetProperty(ref bool_hide_unhide, value);
        }
        private bool bool_hide_unhide1 = true;
        public bool Bool_Hide_Unhide1
        {
            get => bool_hide_unhide1;
            set => SetProperty(ref bool_hide_unhide1, value);
        }
        private bool bool_hide_unhide2 = true;
        public bool Bool_Hide_Unhide2
        {
            get => bool_hide_unhide2;
            set => SetProperty(ref bool_hide_unhide2, value);
        }
        public ICommand Hide_Unhide { get; private set; }
        public ICommand Hide_Unhide1 { get; private set; }
        public ICommand Hide_Unhide2 { get; private set; }
        public ChangePassViewModel(bool firstlog)
        {
            FirstLogin = firstlog;
            TapBackCommand = new Command(async () =>
            {
                // When FirstLogin is false Back does nothing, so the page can only be left by a
                // successful change.
                if (FirstLogin)
                {
                    await App.Current.MainPage.Navigation.PopAsync();
                }

            });


            Update_Password = new Command(async () =>
            {
                if (Microsoft.Maui.Networking.Connectivity.Current.NetworkAccess != Microsoft.Maui.Networking.NetworkAccess.Internet)
                {
                    await App.Current.MainPage.DisplaySnackbar("Vui lòng kết nối mạng");

                }
                else
                {
                    // The checks run in order and only the first failing one is reported: empty
                    // fields, then a mismatch between the two new entries, then length.
                    if (string.IsNullOrEmpty(Password) || string.IsNullOrEmpty(PasswordNew) || string.IsNullOrEmpty(PasswordNew2))
                    {
                        await App.Current.MainPage.DisplayAlert("Thông báo", "Vui lòng nhập đầy đủ thông tin .", "Ok");

                    }
                    else if (PasswordNew != PasswordNew2)
                    {
                        await App.Current.MainPage.DisplayAlert("Thông báo", "Mật khẩu mới khác nhau .", "Ok");
                    }
                    else if (PasswordNew.Length < 6)
                    {
                        await App.Current.MainPage.DisplayAlert("Thông báo", "Mật khẩu phải dài hơn 6 ký tự .", "Ok");
                    }
                    else
                    {
                        accountService = new AccountService();
                        loginService = new LoginService();

                        // The new password is passed first and the current password second.
                        var rs = await accountService.UpdatePatientPassword(PasswordNew, Password);
                        await App.Current.MainPage.DisplayAlert("Thông báo", rs, "Ok");
                        // Success is detected by exact equality with this message, so any other
                        // reply text leaves the user on this page.
                        if (!FirstLogin && rs == "Đổi mật khẩu thành công")
                        {
                            await loginService.EventLogin(null, PasswordNew); //update lại mk khi đăng nhập vào app
                            App.Current.MainPage = new AppShell();
                        }
                    }
                }


            });

            // Each of the three commands toggles only its own image and flag: "hide.png" with true
            // becomes "view.png" with false, and any other image name resets to "hide.png" with
            // true.
            Hide_Unhide = new Command(() =>
            {

                if (this.Image_Hide_Unhide == "hide.png")
                {
                    this.Bool_Hide_Unhide = false;
                    this.Image_Hide_Unhide = "view.png";
                }
                else
                {
                    this.Image_Hide_Unhide = "hide.png";
                    this.Bool_Hide_Unhide = true;
                }
            });

            Hide_Unhide1 = new Command(() =>
            {

                if (this.Image_Hide_Unhide1 == "hide.png")
                {
                    this.Bool_Hide_Unhide1 = false;
                    this.Image_Hide_Unhide1 = "view.png";
                }
                else
                {
                    this.Image_Hide_Unhide1 = "hide.png";
                    this.Bool_Hide_Unhide1 = true;
                }
            });

            Hide_Unhide2 = new Command(() =>
            {

                if (this.Image_Hide_Unhide2 == "hide.png")
                {
                    this.Bool_Hide_Unhide2 = false;
                    this.Image_Hide_Unhide2 = "view.png";
                }
                else
                {
                    this.Image_Hide_Unhide2 = "hide.png";
                    this.Bool_Hide_Unhide2 = true;
                }
            });

        }

    }
}
