// Stand-in for CommunityToolkit.Maui.Views' Popup and Page.ShowPopup (the package is not to be had here).
// A popup is a ContentView; there is no platform popup on plain net10.0, so showing and closing go
// through the static Opened/Closed hooks a host subscribes to (the console notes it otherwise).
namespace CommunityToolkit.Maui.Views;

public class Popup : ContentView
{
    /// <summary>Raised when a page shows a popup (the page, the popup).</summary>
    public static event Action<Page, Popup> Opened;

    /// <summary>Raised when a popup is closed.</summary>
    public static event Action<Popup> Closed;

    public bool IsOpen { get; private set; }

    internal void Open(Page page)
    {
        IsOpen = true;
        var opened = Opened;
        if (opened != null)
            opened(page, this);
        else
            Console.WriteLine("[popup] " + GetType().Name);
    }

    public void Close()
    {
        if (!IsOpen)
            return;
        IsOpen = false;
        Closed?.Invoke(this);
    }
}

public static class PopupExtensions
{
    public static void ShowPopup(this Page page, Popup popup)
    {
        ArgumentNullException.ThrowIfNull(popup);
        popup.Parent = page;
        popup.Open(page);
    }
}
