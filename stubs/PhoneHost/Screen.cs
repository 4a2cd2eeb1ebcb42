// Stand-in for the phone's screen and touch: shows the window's current page (shell tab or navigation top,
// modal top, open popup) as numbered text lines, and carries the user's commands to its elements.
// Run everything here on the UI loop (HostPlatform.Run).
using System.Collections;
using System.Reflection;
using System.Text;
using CommunityToolkit.Maui.Views;

namespace PhoneHost;

/// <summary>
/// Turns the page the user sees into numbered text and carries console commands to the elements
/// behind those numbers. Render finds the page by starting at the top modal and stepping down
/// through Shell tabs, navigation, tabbed and flyout pages, sends Appearing and Disappearing when
/// that page changes, and refills targets with each element it numbers. Do reads the numbers
/// against the last Render, so a number holds only until the next Render. List items come from
/// their templates, with the item as binding context, and are kept per list and item in realised. A
/// tap calls the control's own click or search method, flips a toggle, or raises the ListView's or
/// gesture's private event through reflection.
/// </summary>
public sealed class Screen(Window window)
{
    readonly List<object> targets = new();             // numbered elements; a list item is (ItemsView, item)
    readonly Dictionary<(object, object), View> realised = new();
    Page shown;

    /// <summary>The page the user sees: modal top, else the shell's / navigation page's current page.</summary>
    public Page CurrentPage
    {
        get
        {
            var modal = window.Navigation.ModalStack;
            window.Page.IsPlatformEnabled = true;
            Page page = modal.Count > 0 ? modal[^1] : window.Page;
            while (true)
            {
                page.IsPlatformEnabled = true;   // as a platform does once the page is on screen: flushes its queued alerts
                var next = page switch
                {
                    Shell s => s.CurrentItem?.CurrentItem is { } tab
                        ? (tab.Stack.Count > 1 ? tab.Stack[^1] : ((IShellContentController)tab.CurrentItem).GetOrCreateContent())
                        : null,
                    NavigationPage n => n.CurrentPage,
                    TabbedPage t => t.CurrentPage,
                    FlyoutPage f => f.Detail,
                    _ => null
                };
                if (next == null || next == page) return page;
                page = next;
            }
        }
    }

    IReadOnlyList<ShellSection> Tabs => window.Page is Shell shell ? shell.Items.SelectMany(i => i.Items).ToList() : [];

    public string Render()
    {
        targets.Clear();
        var sb = new StringBuilder();
        var page = CurrentPage;
        if (page != shown)
        {
            shown?.SendDisappearing();   // both do nothing when the shell or navigation has already sent them
            page?.SendAppearing();
            shown = page;
        }
        var tabs = Tabs;
        if (tabs.Count > 0)
        {
            var current = ((Shell)window.Page).CurrentItem?.CurrentItem;
            sb.AppendLine("tabs: " + string.Join("  ", tabs.Select((t, i) => $"{i + 1}:{t.Title}{(t == current ? "*" : "")}")));
        }
        sb.AppendLine($"=== {page?.GetType().Name} {page?.Title}".TrimEnd());
        if (page != null) Walk(page, sb, 0);
        Popup popup;
        lock (HostPlatform.Popups) popup = HostPlatform.Popups.LastOrDefault();
        if (popup != null)
        {
            sb.AppendLine($"--- popup {popup.GetType().Name}");
            Walk(popup, sb, 1);
        }
        return sb.ToString();
    }

    string Number(object target) { targets.Add(target); return $"[{targets.Count}]"; }

    static bool Tappable(View v) => v.GestureRecognizers.OfType<TapGestureRecognizer>().Any();

    void Walk(Element e, StringBuilder sb, int depth)
    {
        if (e is VisualElement { IsVisible: false }) return;
        var pad = new string(' ', depth * 2);
        string line = e switch
        {
            Label l => (Tappable(l) ? Number(l) + " " : "") + (l.FormattedText != null ? string.Concat(l.FormattedText.Spans.Select(s => s.Text)) : l.Text),
            Entry x => $"{Number(x)} entry '{x.Placeholder}': {(x.IsPassword ? new string('*', x.Text?.Length ?? 0) : x.Text)}",
            Editor x => $"{Number(x)} editor '{x.Placeholder}': {x.Text}",
            SearchBar x => $"{Number(x)} search '{x.Placeholder}': {x.Text}",
            Button b => $"{Number(b)} ({b.Text})",
            ImageButton b => $"{Number(b)} (image button)",
            Switch s => $"{Number(s)} switch {(s.IsToggled ? "on" : "off")}",
            CheckBox c => $"{Number(c)} checkbox {(c.IsChecked ? "[x]" : "[ ]")}",
            RadioButton r => $"{Number(r)} radio {(r.IsChecked ? "(o)" : "( )")} {r.Content as string}",
            Picker p => $"{Number(p)} picker '{p.Title}': {(p.SelectedIndex >= 0 ? Item(p, p.SelectedIndex) : "")}  options: "
                        + string.Join(", ", Enumerable.Range(0, ((IItemDelegate<string>)p).GetCount()).Select(i => $"{i}={Item(p, i)}")),
            DatePicker d => $"{Number(d)} date {d.Date:yyyy-MM-dd}",
            TimePicker t => $"{Number(t)} time {t.Time:hh\\:mm}",
            Image i => (Tappable(i) ? Number(i) + " " : "") + "[image]",
            ActivityIndicator a => a.IsRunning ? "(loading...)" : null,
            WebView w => "[web " + (w.Source is UrlWebViewSource u ? u.Url : "page") + "]",
            View v when Tappable(v) => Number(v) + " (tap)",
            _ => null
        };
        if (!string.IsNullOrEmpty(line)) sb.Append(pad).AppendLine(line);
        if (e is Label or Entry or Editor or SearchBar or Button or ImageButton or Picker or DatePicker or TimePicker or Image or WebView) return;
        if (e is ItemsView iv) { Items(iv, sb, depth + 1); return; }
        if (e is ListView lv) { Items(lv, sb, depth + 1); return; }
        if (e is RadioButton) return;
        foreach (var child in ((IVisualTreeElement)e).GetVisualChildren().OfType<Element>())
            Walk(child, sb, line == null ? depth : depth + 1);
    }

    static string Item(Picker p, int i) => ((IItemDelegate<string>)p).GetItem(i);

    /// <summary>A CollectionView's / ListView's items, each realised from its template with the item as context.</summary>
    void Items(Element list, StringBuilder sb, int depth)
    {
        var source = list is ItemsView iv ? iv.ItemsSource : ((ListView)list).ItemsSource;
        if (source == null) return;
        bool selectable = list is ListView || (list is SelectableItemsView s && s.SelectionMode != SelectionMode.None);
        foreach (var item in source.Cast<object>().SelectMany(x => list is GroupableItemsView { IsGrouped: true } && x is IEnumerable g and not string ? g.Cast<object>() : [x]))
        {
            var view = Realise(list, item);
            var pad = new string(' ', depth * 2);
            sb.Append(pad).AppendLine(selectable ? Number((list, item)) + " -" : "-");
            if (view != null) Walk(view, sb, depth + 1);
            else sb.Append(pad).AppendLine("  " + item);
        }
    }

    View Realise(Element list, object item)
    {
        if (realised.TryGetValue((list, item), out var view)) return view;
        var template = list is ItemsView iv ? iv.ItemTemplate : ((ListView)list).ItemTemplate;
        if (template is DataTemplateSelector selector) template = selector.SelectTemplate(item, list);
        if (template == null) return null;
        var content = template.CreateContent();
        view = content is ViewCell cell ? cell.View : content as View;
        if (content is TextCell tc) view = new Label { Text = tc.Text + " " + tc.Detail };
        if (view == null) return null;
        if (content is Element ce) { ce.Parent = list; ce.BindingContext = item; }
        return realised[(list, item)] = view;
    }

    /// <summary>Carries out one command; returns false on quit. Throws on a bad command.</summary>
    public bool Do(string command)
    {
        var parts = command.Trim().Split(' ', 3, StringSplitOptions.RemoveEmptyEntries);
        if (parts.Length == 0 || parts[0] == "r") return true;
        switch (parts[0])
        {
            case "q": return false;
            case "b": Back(); return true;
            case "tab":
                var tab = Tabs[int.Parse(parts[1]) - 1];
                var shell = (Shell)window.Page;
                shell.CurrentItem = (ShellItem)tab.Parent;
                shell.CurrentItem.CurrentItem = tab;
                return true;
            case "t":
                var text = parts.Length > 2 ? parts[2] : "";
                switch (Target(parts[1]))
                {
                    case InputView input: input.Text = text; break;
                    default: throw new ArgumentException("not a text field");
                }
                return true;
            case "p": ((Picker)Target(parts[1])).SelectedIndex = int.Parse(parts[2]); return true;
            case "d":
                switch (Target(parts[1]))
                {
                    case DatePicker d: d.Date = DateTime.ParseExact(parts[2], "yyyy-MM-dd", null); break;
                    case TimePicker t: t.Time = TimeSpan.Parse(parts[2]); break;
                    default: throw new ArgumentException("not a date");
                }
                return true;
            default: Tap(Target(parts[0])); return true;
        }
    }

    object Target(string number) => targets[int.Parse(number) - 1];

    static void Tap(object target)
    {
        switch (target)
        {
            case Button b: b.SendClicked(); break;
            case ImageButton ib: ((IButtonController)ib).SendClicked(); break;
            case Switch s: s.IsToggled = !s.IsToggled; break;
            case CheckBox c: c.IsChecked = !c.IsChecked; break;
            case RadioButton r: r.IsChecked = true; break;
            case SearchBar sb: ((ISearchBarController)sb).OnSearchButtonPressed(); break;
            case (ListView lv, object item):
                lv.SelectedItem = item;
                var itemTapped = (EventHandler<ItemTappedEventArgs>)typeof(ListView).GetField("ItemTapped", BindingFlags.Instance | BindingFlags.NonPublic)?.GetValue(lv);
                itemTapped?.Invoke(lv, new ItemTappedEventArgs(null, item, lv.ItemsSource.Cast<object>().ToList().IndexOf(item)));
                break;
            case (SelectableItemsView cv, object item): cv.SelectedItem = item; break;
            case View v:
                foreach (var tap in v.GestureRecognizers.OfType<TapGestureRecognizer>().ToList())
                {
                    if (tap.Command?.CanExecute(tap.CommandParameter) == true) tap.Command.Execute(tap.CommandParameter);
                    var tapped = (EventHandler<TappedEventArgs>)typeof(TapGestureRecognizer).GetField("Tapped", BindingFlags.Instance | BindingFlags.NonPublic)?.GetValue(tap);
                    tapped?.Invoke(v, new TappedEventArgs(tap.CommandParameter));
                }
                break;
        }
    }

    /// <summary>The phone's back: the page's own back handling, else pop the modal or the navigation stack.</summary>
    void Back()
    {
        var modal = window.Navigation.ModalStack;
        var root = modal.Count > 0 ? modal[^1] : window.Page;
        if (root.SendBackButtonPressed()) return;
        if (modal.Count > 0) _ = window.Navigation.PopModalAsync();
        else if (root.Navigation.NavigationStack.Count > 1) _ = root.Navigation.PopAsync();
    }
}
