// Stand-in for CommunityToolkit.Maui.Core's snackbar look (the package is not to be had here).
// The app passes none; the stand-in snackbar does not draw, so the options are not read.
namespace CommunityToolkit.Maui.Core;

public class SnackbarOptions
{
    public Color BackgroundColor { get; set; }
    public Color TextColor { get; set; }
}
