// The start of the MAUI app as the phone host runs it: MauiProgram, the App, its window and first page.
using HealthCare;
using HealthCare.Models;
using HealthCare.Views.Login;
using PhoneHost;
using SQLite;
using Xunit;

namespace AppTests
{
    [Collection("App")]
    public class StartTests
    {
        [Fact]
        public async Task AppIsCreatedThroughMauiProgramAndStartsOnTheLoginPage()
        {
            // no session saved today, so the login page stays
            var db = new SQLiteAsyncConnection(Constants.DatabasePath, Constants.Flags);
            await db.CreateTableAsync<Info_Login_Data>();
            await db.DeleteAllAsync<Info_Login_Data>();
            await db.CloseAsync();

            var window = HostPlatform.StartApp();
            HostPlatform.WaitIdle();

            Assert.IsType<App>(window.Parent);
            Assert.IsType<LoginView>(HostPlatform.Run(() => window.Page));
        }
    }
}
