// Shared set-up of the C# tests: the clinic server stand-in started in-process on a free local port,
// the app pointed at it through HEALTHCARE_API, and the phone host's platform pieces installed.
// Every test class joins it with [Collection("App")].
using System.Net;
using System.Net.Sockets;
using System.Runtime.CompilerServices;
using HealthCare.Data;
using HealthCare.Models;
using HealthCare.Services.Login;
using Microsoft.AspNetCore.Builder;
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
}
