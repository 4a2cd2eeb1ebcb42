using HealthCare.Views.Login;
using Microsoft.Extensions.DependencyInjection;
using Xunit;

namespace AppTests
{
    public class StartTests
    {
        [Fact]
        public void AppIsCreatedThroughMauiProgramAndStartsOnTheLoginPage()
        {
            var mauiApp = HealthCare.MauiProgram.CreateMauiApp();

            var app = Assert.IsType<HealthCare.App>(mauiApp.Services.GetRequiredService<IApplication>());

#pragma warning disable CS0618 // the app's callers switch roots through MainPage
            Assert.IsType<LoginView>(app.MainPage);
#pragma warning restore CS0618
        }
    }
}
