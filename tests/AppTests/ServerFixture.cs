// Shared set-up of the C# tests: the clinic server stand-in started in-process on a free local port,
// the app pointed at it through HEALTHCARE_API, and the phone host's platform pieces installed.
// Every test class joins it with [Collection("App")]; every test starts the app afresh through Phone.
using System.Net;
using System.Net.Sockets;
using System.Runtime.CompilerServices;
using System.Windows.Input;
using HealthCare;
using HealthCare.Data;
using HealthCare.Models;
using HealthCare.Services.Login;
using HealthCare.Services.Book.Doctor;
using Microsoft.AspNetCore.Builder;
using PhoneHost;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace AppTests
{
    [CollectionDefinition("App")]
    public class AppCollection : ICollectionFixture<ServerFixture>
    {
    }

    public sealed class ServerFixture : IDisposable
    {
        static string baseUrl;

        // Runs when the test assembly loads, so the setting is in place before UrlApps is first read
        [ModuleInitializer]
        internal static void PointAppAtServer()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            baseUrl = $"http://127.0.0.1:{((IPEndPoint)listener.LocalEndpoint).Port}";
            listener.Stop();
            Environment.SetEnvironmentVariable("HEALTHCARE_API", baseUrl + "/internalMB/ExcutiveAPI");
            // The app-store version lookups (MainService) would leave this machine: a closed local port refuses them
            Environment.SetEnvironmentVariable("HTTPS_PROXY", "http://127.0.0.1:9");
            Environment.SetEnvironmentVariable("NO_PROXY", "127.0.0.1,localhost");
        }

        readonly List<string> devices = new();
        readonly WebApplication server;

        public ServerFixture()
        {
            server = ClinicServer.Start(baseUrl, Path.Combine(AppContext.BaseDirectory, "seed.json"), line => { lock (devices) devices.Add(line); });
            string phoneData = Path.Combine(Path.GetTempPath(), "AppTests.phone." + Environment.ProcessId);
            if (Directory.Exists(phoneData))
                Directory.Delete(phoneData, true);
            PhoneHost.HostPlatform.Install(phoneData);
        }

        public string BaseUrl => baseUrl;

        /// <summary>The code of the last OTP text message the server sent to phone.</summary>
        public string LastOtp(string phone)
        {
            lock (devices)
                return devices.Last(l => l.StartsWith($"[SMS to {phone}]")).Split(' ').First(w => w.Length == 6 && w.All(char.IsDigit));
        }

        /// <summary>The lines the server printed for its devices (SMS, push).</summary>
        public List<string> DeviceLines
        {
            get { lock (devices) return devices.ToList(); }
        }

        /// <summary>Clears the local session, as logging out does, then logs in as the login page does.</summary>
        public async Task<Result_Mess> SignIn(string phone, string password)
        {
            await new LoginDatabase().Delete_Login_Info();
            return await new LoginService().EventLogin(phone, password);
        }

        public void Dispose()
        {
            server.StopAsync().GetAwaiter().GetResult();
        }
    }

    /// <summary>The app on the phone host as a user sees it: its window, the page on screen, its dialogs.
    /// Each test starts it afresh (Start or SignedIn), so none depends on what another left.</summary>
    internal static class Phone
    {
        static Window window;
        static Screen screen;

        /// <summary>Lets the last test's work settle and restores the default answers: OK to alerts,
        /// "Có" (yes) to the log-out sheet, "Ok" to the delete sheet.</summary>
        static void Reset()
        {
            HostPlatform.WaitIdle();
            HostPlatform.AutoAnswer = d => d.Choices.FirstOrDefault(c => c is "Có" or "Ok") ?? d.Choices.FirstOrDefault();
            lock (HostPlatform.Popups) HostPlatform.Popups.Clear();
        }

        static void Launch()
        {
            window = HostPlatform.StartApp();
            screen = new Screen(window);
            Show();
        }

        /// <summary>Logs in through the service as the login page does: the session, then the doctor cache.</summary>
        static void SignIn(ServerFixture server, string phone, string password)
        {
            Assert.Equal("Success", server.SignIn(phone, password).GetAwaiter().GetResult().Mess);
            new DoctorService().GetListDoctor().GetAwaiter().GetResult();
        }

        /// <summary>Starts the app without a session: it opens on the login page. Given the server, then
        /// logs in through the service, the app left where it is (for a test that puts its own page at the root).</summary>
        public static void Start(ServerFixture server = null, string phone = "0912345678", string password = "123456")
        {
            Reset();
            new LoginDatabase().Delete_Login_Info().GetAwaiter().GetResult();
            Launch();
            if (server != null)
                SignIn(server, phone, password);
        }

        /// <summary>Logs in, then starts the app on that session: it opens on the shell.</summary>
        public static void SignedIn(ServerFixture server, string phone = "0912345678", string password = "123456")
        {
            Reset();
            SignIn(server, phone, password);
            Launch();
            Until(() => Root is AppShell, "the shell");
        }

        /// <summary>Puts the page at the root of the window in a navigation page, as the app switches roots, and shows it.</summary>
        public static T AtRoot<T>(Func<T> make) where T : Page
        {
#pragma warning disable CS0618 // the app navigates through MainPage
            var page = HostPlatform.Run(() => { var p = make(); Application.Current.MainPage = new NavigationPage(p); return p; });
#pragma warning restore CS0618
            Show();
            return page;
        }

        public static string Show()
        {
            HostPlatform.WaitIdle();
            return HostPlatform.Run(screen.Render);
        }

        public static Window Window => window;
        public static Page Root => HostPlatform.Run(() => window.Page);
        /// <summary>The page on screen: the modal top, else the shell's or navigation page's top.</summary>
        public static Page Current => HostPlatform.Run(() => screen.CurrentPage);
        public static T Vm<T>(Page page = null) where T : class => HostPlatform.Run(() => (page ?? screen.CurrentPage).BindingContext as T);
        public static void Set(Action change) => HostPlatform.Run(change);
        public static void Do(ICommand command, object parameter = null) => HostPlatform.Run(() => command.Execute(parameter));
        public static void Command(string line) => HostPlatform.Run(() => screen.Do(line));

        public static int Mark { get { lock (HostPlatform.Dialogs) return HostPlatform.Dialogs.Count; } }
        public static List<string> AlertsSince(int mark) { lock (HostPlatform.Dialogs) return HostPlatform.Dialogs.Skip(mark).Select(d => d.Message ?? d.Title).ToList(); }

        /// <summary>Waits, the screen redrawn as it goes (which opens a shown page's queued alerts), until the
        /// condition holds on the UI thread, then lets the work it set off settle.</summary>
        public static void Until(Func<bool> condition, string what = null, int ms = 20000)
        {
            var end = Environment.TickCount64 + ms;
            string text = null;
            while (!HostPlatform.Run(() => { text = screen.Render(); try { return condition(); } catch { return false; } }))
            {
                if (Environment.TickCount64 > end)
                    Assert.Fail("timed out waiting for " + (what ?? "the page") + "; screen:\n" + text);
                Thread.Sleep(50);
            }
            HostPlatform.WaitIdle(100);
        }

        public static void UntilAlert(int mark, string message) => Until(() => AlertsSince(mark).Contains(message), "alert '" + message + "'");

        /// <summary>Runs the command and returns the message of the first dialog it opens.</summary>
        public static string Alert(ICommand command, object parameter = null)
        {
            int mark = Mark;
            Do(command, parameter);
            Until(() => Mark > mark, "a dialog");
            lock (HostPlatform.Dialogs) return HostPlatform.Dialogs[mark].Message;
        }
    }
}
