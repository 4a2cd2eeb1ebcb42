using HealthCare.Views.Login;

namespace HealthCare
{
    /// <summary>
    /// Holds the colours the pages name and starts on the login page; the view models switch the
    /// root page by setting MainPage (AppShell once signed in).
    /// </summary>
    public class App : Application
    {
        public App()
        {
            Resources.Add("Primary2", Color.FromArgb("#1565C0"));
            Resources.Add("Red", Color.FromArgb("#D32F2F"));
            Resources.Add("Red2", Color.FromArgb("#EF5350"));

            MainPage = new LoginView();
        }
    }
}
