// The start of the MAUI app as the phone host runs it: MauiProgram, the App, its window and first page.
using HealthCare;
using HealthCare.Views.Login;
using Xunit;

namespace AppTests
{
    [Collection("App")]
    public class StartTests
    {
        [Fact]
        public void AppIsCreatedThroughMauiProgramAndStartsOnTheLoginPage()
        {
            // no session saved today, so the login page stays
            Phone.Start();

            Assert.IsType<App>(Phone.Window.Parent);
            Assert.IsType<LoginView>(Phone.Root);
        }
    }
}
