/*
 * Builds the MAUI app with App as its application class, registers the Community Toolkit, and
 * loads two font files under the aliases "icon" and "LatoBold" that XAML names.
 */
using CommunityToolkit.Maui;

namespace HealthCare
{
    public static class MauiProgram
    {
        public static MauiApp CreateMauiApp()
        {
            var builder = MauiApp.CreateBuilder();
            builder
                .UseMauiApp<App>()
                .UseMauiCommunityToolkit()
                .ConfigureFonts(fonts =>
                {
                    fonts.AddFont("materialdesignicons-webfont.ttf", "icon");
                    fonts.AddFont("Lato-Bold.ttf", "LatoBold");
                });

            return builder.Build();
        }
    }
}
