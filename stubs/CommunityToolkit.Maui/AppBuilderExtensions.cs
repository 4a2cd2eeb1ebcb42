// Stand-in for CommunityToolkit.Maui's builder extension (the package is not to be had here).
// The toolkit pieces of this stand-in need no services, so registering it only hands the builder on.
namespace CommunityToolkit.Maui;

public static class AppBuilderExtensions
{
    public static MauiAppBuilder UseMauiCommunityToolkit(this MauiAppBuilder builder)
    {
        return builder;
    }
}
