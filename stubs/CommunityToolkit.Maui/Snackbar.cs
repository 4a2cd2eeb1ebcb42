// Stand-in for CommunityToolkit.Maui.Alerts' snackbar (the package is not to be had here).
// There is no platform toast on plain net10.0: a host shows the message by subscribing to Snackbar.Shown;
// with no subscriber it goes to the console.
using CommunityToolkit.Maui.Core;

namespace CommunityToolkit.Maui.Alerts;

public static class Snackbar
{
    /// <summary>Raised with the message each time a snackbar is shown.</summary>
    public static event Action<string> Shown;

    public static Task DisplaySnackbar(this VisualElement visualElement, string message, Action action = null,
        string actionButtonText = "OK", TimeSpan? duration = null, SnackbarOptions visualOptions = null,
        CancellationToken token = default)
    {
        token.ThrowIfCancellationRequested();
        var shown = Shown;
        if (shown != null)
            shown(message);
        else
            Console.WriteLine("[snackbar] " + message);
        return Task.CompletedTask;
    }
}
