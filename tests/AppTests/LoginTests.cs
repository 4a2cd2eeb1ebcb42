// Access jobs (log in, first-login activation, register, forgot password, show/hide password, change
// password, log out) through the login pages' view models as the pages join them, on the phone host,
// against the clinic server stand-in.
using HealthCare;
using HealthCare.Models;
using HealthCare.Services.Book.Doctor;
using HealthCare.Services.Login;
using HealthCare.ViewModels.Account;
using HealthCare.ViewModels.Login;
using HealthCare.ViewModels.Main;
using HealthCare.Views.Account;
using HealthCare.Views.Login;
using Newtonsoft.Json;
using PhoneHost;
using Xunit;

namespace AppTests
{
    /// <summary>
    /// Joins the shared "App" collection and its single ServerFixture.
    /// </summary>
    [Collection("App")]
    public class LoginTests
    {
        /// <summary>
        /// The fixture reads the OTPs the server sent and checks sign-ins against the server.
        /// </summary>
        readonly ServerFixture server;

        public LoginTests(ServerFixture server)
        {
            this.server = server;
        }

        /// <summary>Registers phone with its OTP through the service and gives it a password.</summary>
        async Task Account(string phone, string password)
        {
            // Creates an account outside the UI. Register returns the new ID, the OTP logged for
            // that number confirms it with Code 0, and Active sets the password. The server keeps
            // state for the whole run, so each caller passes a number used nowhere else.
            var login = new LoginService();
            var registered = await login.Event_Register(JsonConvert.SerializeObject(new Patients_Info { Phone = phone }));
            Assert.Equal(0, (await login.Event_ConfirmOTP(registered.ID.ToString(), server.LastOtp(phone))).Code);
            Assert.Equal("Success", (await login.Event_Active(phone, password)).Mess);
        }

        [Fact]
        public void LoginRefusesEmptyFieldsAndAWrongPasswordThenOpensTheShell()
        {
            // No server is given, so there is no session and the app opens on the login page.
            Phone.Start();
            var vm = Phone.Vm<LoginViewModel>();
            Assert.NotNull(vm);

            int mark = Phone.Mark;
            Phone.Do(vm.LoginCommand);
            // An empty phone and password must produce this alert before any server call.
            Phone.UntilAlert(mark, "Vui lòng nhập đủ thông tin");

            // The seeded account 0912345678 exists, but its password is 123456, so 999999 is
            // refused.
            Phone.Set(() => { vm.SDT = "0912345678"; vm.Password = "999999"; });
            Phone.Do(vm.LoginCommand);
            Phone.UntilAlert(mark, "Mật khẩu đăng nhập không chính xác ! ");
            // After the refusal the login page must still be the root.
            Assert.IsType<LoginView>(Phone.Root);

            Phone.Set(() => vm.Password = "123456");
            Phone.Do(vm.LoginCommand);
            Phone.Until(() => Phone.Root is AppShell, "the shell");
        }

        [Fact]
        public void FirstLoginAsksForANewPasswordThenLogsInWithIt()
        {
            Phone.Start();
            var vm = Phone.Vm<LoginViewModel>();
            // This account has not been activated yet, so logging in routes to the change-password
            // page instead of the shell.
            Phone.Set(() => { vm.SDT = "0911222333"; vm.Password = "333333"; });
            int mark = Phone.Mark;
            Phone.Do(vm.LoginCommand);
            Phone.Until(() => Phone.Root is ChangePassView, "the change-password page");
            Assert.Contains("Để kích hoạt tài khoản.Bạn hãy tạo mật khẩu cho những lần đăng nhập kế tiếp", Phone.AlertsSince(mark));

            var change = Phone.Vm<ChangePassViewModel>();
            // The page opened by a first login has FirstLogin false, while the account-menu path
            // builds ChangePassView(true).
            Assert.False(change.FirstLogin);
            // The old password is the current one, 333333, and both new entries match.
            Phone.Set(() => { change.Password = "333333"; change.PasswordNew = "cuc2024"; change.PasswordNew2 = "cuc2024"; });
            Phone.Do(change.Update_Password);
            Phone.UntilAlert(mark, "Đổi mật khẩu thành công");
            Phone.Until(() => Phone.Root is AppShell, "the shell");
            // the login kept for the next start holds the phone and the new password
            var saved = new LoginService().GetInfo_Login_Async().GetAwaiter().GetResult();
            Assert.Equal(("0911222333", "cuc2024"), (saved.UserName, saved.Password));
        }

        [Fact]
        public void RegisterGoesThroughPhoneOtpAndPasswordSteps()
        {
            const string phone = "0933000111";
            Phone.Start();
            // RegisterCommand replaces the root with RegisterView.
            Phone.Do(Phone.Vm<LoginViewModel>().RegisterCommand);
            Phone.Until(() => Phone.Root is RegisterView);
            var vm = Phone.Vm<RegisterViewModel>();
            Assert.True(vm.NhapInfo);
            // In the first step only the phone entry is shown; the OTP field is not rendered yet.
            Assert.DoesNotContain("Mã OTP", Phone.Show());

            Phone.Set(() => { vm.SDT = phone; vm.Check = true; });
            // DKy is read right after the Set, so it is worked out when SDT and Check change.
            Assert.True(vm.DKy);
            Phone.Do(vm.RegisterCommand);
            Phone.Until(() => vm.NhapOTP && !vm.NhapInfo, "the OTP step");
            Assert.Contains("Mã OTP", Phone.Show());

            int mark = Phone.Mark;
            // Picks an OTP sure to differ from the real one: 111111 if the server sent 000000,
            // otherwise 000000.
            Phone.Set(() => vm.OTP = server.LastOtp(phone) == "000000" ? "111111" : "000000");
            Phone.Do(vm.ConfirmOTPCommand);
            Phone.UntilAlert(mark, "Mã OTP chưa đúng ");
            Phone.Set(() => vm.OTP = server.LastOtp(phone));
            Phone.Do(vm.ConfirmOTPCommand);
            // The real OTP moves the form from the OTP step to the password step.
            Phone.Until(() => vm.TaoPass && !vm.NhapOTP, "the password step");

            Phone.Set(() => { vm.Password = "dangky1"; vm.RePassword = "dangky1"; });
            Phone.Do(vm.RegisterLoginCommand);
            Phone.UntilAlert(mark, "Đăng ký thành công");
            Phone.Until(() => Phone.Root is AccountInfoView, "the personal-info page");
            // After registration completes, the local doctor table must already be filled.
            Assert.NotEmpty(new DoctorService().GetData_Info_Doctor_Tables().GetAwaiter().GetResult());
        }

        [Fact]
        public void ForgotPasswordSetsANewOneThroughAnOtp()
        {
            const string phone = "0933000222";
            // The account must exist before the forgot-password flow can send it an OTP.
            Account(phone, "cu1234").GetAwaiter().GetResult();
            Phone.Start();
            Phone.Do(Phone.Vm<LoginViewModel>().QuenPass);
            Phone.Until(() => Phone.Root is QuenPassView);
            var vm = Phone.Vm<QuenPassViewModel>();
            Assert.True(vm.QuenPass);

            int mark = Phone.Mark;
            // A number with no account gets the not-registered alert and stays on the first step.
            Phone.Set(() => vm.SDT = "0933000999");
            Phone.Do(vm.SendOTPCommand);
            Phone.UntilAlert(mark, "Số điện thoại chưa được đăng ký");

            Phone.Set(() => vm.SDT = phone);
            Phone.Do(vm.SendOTPCommand);
            Phone.Until(() => vm.NhapOTP && !vm.QuenPass, "the OTP step");
            Phone.Set(() => vm.OTP = server.LastOtp(phone));
            Phone.Do(vm.ConfirmOTPCommand);
            Phone.Until(() => vm.TaoPass && !vm.NhapOTP, "the password step");
            Phone.Set(() => { vm.Password = "moi12345"; vm.RePassword = "moi12345"; });
            Phone.Do(vm.RegisterLoginCommand);
            // Setting the new password logs straight in and opens the shell.
            Phone.Until(() => Phone.Root is AppShell, "the shell");
            var home = Phone.Vm<Main2ViewModel>();
            // The home page is left to finish its loads before ServerFixture.SignIn below clears
            // the local session the app is using.
            Phone.Until(() => home.Done_Load && home.List_BS?.Count > 0, "the home page's doctors");
            // Signing in on the server with the new password proves it was stored there.
            Assert.Equal("Success", server.SignIn(phone, "moi12345").GetAwaiter().GetResult().Mess);
        }

        [Fact]
        public void ShowHidePasswordTogglesTheMaskAndItsIcon()
        {
            Phone.Start();
            var vm = Phone.Vm<LoginViewModel>();
            // Exactly one Entry on the login page has this placeholder; it is found through the
            // visual tree on the UI thread.
            var entry = HostPlatform.Run(() => Phone.Current.GetVisualTreeDescendants().OfType<Entry>().Single(e => e.Placeholder == "Nhập mật khẩu"));
            Assert.True(HostPlatform.Run(() => entry.IsPassword));
            Phone.Do(vm.Hide_Unhide);
            // The first toggle unmasks the entry and switches the icon to view.png.
            Assert.False(HostPlatform.Run(() => entry.IsPassword));
            Assert.Equal("view.png", vm.Image_Hide_Unhide);
            Phone.Do(vm.Hide_Unhide);
            // The second toggle masks it again and restores hide.png.
            Assert.True(HostPlatform.Run(() => entry.IsPassword));
            Assert.Equal("hide.png", vm.Image_Hide_Unhide);
        }

        [Fact]
        public void ChangePasswordFromTheAccountMenu()
        {
            const string phone = "0933000333";
            Account(phone, "cu5678").GetAwaiter().GetResult();
            Phone.SignedIn(server, phone, "cu5678");
            // Pushes the account-menu variant, ChangePassView(true), onto the app's navigation
            // stack.
            HostPlatform.Run(() => Application.Current.MainPage.Navigation.PushAsync(new ChangePassView(true)));
            Phone.Until(() => Phone.Current is ChangePassView);
            var vm = Phone.Vm<ChangePassViewModel>();

            int mark = Phone.Mark;
            Phone.Set(() => { vm.Password = "sai000"; vm.PasswordNew = "moi5678"; vm.PasswordNew2 = "moi5678"; });
            Phone.Do(vm.Update_Password);
            // A wrong old password is refused with this alert before anything changes.
            Phone.UntilAlert(mark, "Mật khẩu cũ không chính xác");
            Phone.Set(() => vm.Password = "cu5678");
            Phone.Do(vm.Update_Password);
            Phone.UntilAlert(mark, "Đổi mật khẩu thành công");
            Phone.Do(vm.TapBackCommand);
            // TapBackCommand pops the page; any page but ChangePassView counts as back.
            Phone.Until(() => Phone.Current is not ChangePassView, "back to the account page");
            Assert.Equal("Success", server.SignIn(phone, "moi5678").GetAwaiter().GetResult().Mess);
        }

        [Fact]
        public void LogOutFromTheAccountMenuReturnsToTheLoginPage()
        {
            Phone.SignedIn(server);
            // Switches to the shell tab whose page is bound to AccountViewModel.
            Phone.Command("tab 2");
            var vm = Phone.Vm<AccountViewModel>();
            Phone.Until(() => vm.ReminderList?.Count > 0, "the account menu");
            int mark = Phone.Mark;
            // The last menu entry is log out. Its confirmation sheet is answered "Có" by the
            // AutoAnswer set in Phone.Reset, so the log-out goes ahead.
            Phone.Do(vm.DetailCommand, vm.ReminderList.Last());
            Phone.Until(() => Phone.Root is LoginView, "the login page");
            Assert.Contains("Bạn muốn đăng xuất ? ", Phone.AlertsSince(mark));
            // Logging out deletes the saved login, so none is read back.
            Assert.Null(new LoginService().GetInfo_Login_Async().GetAwaiter().GetResult());
        }

        [Fact]
        public void ChecksRefuseDifferingPasswordsABadPhoneAndAShortPassword()
        {
            Phone.Start();
            int mark = Phone.Mark;
            // Built on the UI thread without navigation; the checks below call its methods
            // directly.
            var register = HostPlatform.Run(() => new RegisterViewModel(false, true));
            // Too short (9 digits), too long (11 digits) and a non-digit each fail the phone
            // format. Each failure also raises the format alert counted at the end.
            foreach (var bad in new[] { "091234567", "09123456789", "09123a5678" })
            {
                register.SDT = bad;
                // The method group is passed as a Func<bool> and runs on the UI thread.
                Assert.False(HostPlatform.Run(register.Check_Phone));
            }
            register.SDT = "0912345678";
            Assert.True(HostPlatform.Run(register.Check_Phone));
            register.Password = "abc123";
            register.RePassword = "abc124";
            // Differing passwords fail and raise the mismatch alert.
            Assert.False(HostPlatform.Run(register.Check_Password));
            Phone.UntilAlert(mark, "Mật khẩu không khớp");

            var change = HostPlatform.Run(() => new ChangePassViewModel(true));
            Phone.Set(() => { change.Password = "123456"; change.PasswordNew = "abcdef"; change.PasswordNew2 = "abcdeg"; });
            Phone.Do(change.Update_Password);
            // The two new passwords differ, so the check fails before the old password is compared
            // with anything.
            Phone.UntilAlert(mark, "Mật khẩu mới khác nhau .");
            Phone.Set(() => { change.PasswordNew = "abc"; change.PasswordNew2 = "abc"; });
            Phone.Do(change.Update_Password);
            // Matching new passwords of 3 characters fail the length check.
            Phone.UntilAlert(mark, "Mật khẩu phải dài hơn 6 ký tự .");
            // Exactly three format alerts means only the three bad numbers raised one, not the
            // valid number.
            Assert.Equal(3, Phone.AlertsSince(mark).Count(m => m == "Không đúng định dạng số điện thoại "));
        }
    }
}
