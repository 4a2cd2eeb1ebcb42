// Stand-in for the phone platform under the HealthCare app: a UI loop thread with its dispatcher, the
// Essentials the app calls (network, preferences, files, launcher, browser, dialer, file picker, device and
// app info, the image file type and reading a picked file), alerts/action sheets/snackbars/popups routed to
// the console or to a test's answers, and the start of the app and its window. No real device, screen or store is behind any of it.
using System.Collections.Concurrent;
using System.Reflection;
using System.Text.Json;
using CommunityToolkit.Maui.Alerts;
using CommunityToolkit.Maui.Views;
using Microsoft.Maui.Controls.Internals;
using Microsoft.Maui.Dispatching;
using Microsoft.Maui.Networking;
using Microsoft.Maui.ApplicationModel.Communication;

namespace PhoneHost;

/// <summary>A question the app puts to the user: an alert, an action sheet or a file pick.</summary>
public sealed class Dialog
{
    public string Kind { get; init; }
    public string Title { get; init; }
    public string Message { get; init; }
    /// <summary>The answers offered (alert: accept then cancel; sheet: buttons, destruction, cancel).</summary>
    public List<string> Choices { get; init; } = new();
    public string Cancel { get; init; }
    public string Answer { get; internal set; }
    internal TaskCompletionSource<string> Done { get; } = new(TaskCreationOptions.RunContinuationsAsynchronously);

    public void Reply(string answer) { Answer = answer; Done.TrySetResult(answer); }

    public override string ToString() => $"[{Kind}] {Title}: {Message} ({string.Join(" / ", Choices)})";
}

public static class HostPlatform
{
    static UiLoop loop;
    public static string DataDir { get; private set; }
    /// <summary>Every dialog the app opened, in order (answered ones keep their Answer).</summary>
    public static List<Dialog> Dialogs { get; } = new();
    /// <summary>Every snackbar message the app showed.</summary>
    public static List<string> Snackbars { get; } = new();
    /// <summary>Open toolkit popups, the top one last.</summary>
    public static List<Popup> Popups { get; } = new();
    /// <summary>What the launcher, browser and dialer were asked to open or dial.</summary>
    public static List<string> Opened { get; } = new();
    /// <summary>Tests: answers a dialog at once (return a choice, or a path for a file pick; null cancels).</summary>
    public static Func<Dialog, string> AutoAnswer { get; set; }
    /// <summary>The console host: dialogs wait here for the user's answer.</summary>
    public static BlockingCollection<Dialog> Pending { get; } = new();
    public static bool Interactive { get; set; }
    public static Window Window { get; private set; }

    /// <summary>Sets up what a platform gives the app: dispatcher, Essentials, dialogs. Call once.</summary>
    public static void Install(string dataDir)
    {
        if (loop != null)
            return;
        DataDir = Directory.CreateDirectory(dataDir).FullName;
        loop = new UiLoop();
        DispatcherProvider.SetCurrent(loop);
        SetHidden(typeof(MainThread), "SetCustomImplementation", (Func<bool>)(() => !loop.IsDispatchRequired), (Action<Action>)(a => loop.Dispatch(a)));
        SetHidden(typeof(Connectivity), "SetCurrent", new HostConnectivity());
        SetHidden(typeof(Preferences), "SetDefault", new FilePreferences(Path.Combine(DataDir, "preferences.json")));
        if (!Preferences.ContainsKey("DeviceToken"))   // the platform's messaging service stores this device's token (OnNewToken)
            Preferences.Set("DeviceToken", "phonehost-" + Guid.NewGuid().ToString("N"));
        SetHidden(typeof(FileSystem), "SetCurrent", new HostFileSystem(DataDir));
        SetHidden(typeof(Launcher), "SetDefault", new HostLauncher());
        SetHidden(typeof(Browser), "SetDefault", new HostLauncher());
        SetHidden(typeof(PhoneDialer), "SetDefault", new HostLauncher());
        SetHidden(typeof(FilePicker), "SetDefault", new HostFilePicker());
        PlatformPatches.Apply();
        SetHidden(typeof(DeviceInfo), "SetCurrent", new HostDeviceInfo());
        DependencyService.RegisterSingleton<IFontNamedSizeService>(new FontSizes());
        SetHidden(typeof(AppInfo), "SetCurrent", new HostAppInfo());
        Snackbar.Shown += message => { lock (Snackbars) Snackbars.Add(message); Say("[snackbar] " + message); };
        Popup.Opened += (page, popup) => { lock (Popups) Popups.Add(popup); Say("[popup] " + popup.GetType().Name); };
        Popup.Closed += popup => { lock (Popups) Popups.Remove(popup); };
    }

    static void SetHidden(Type type, string method, params object[] args) =>
        type.GetMethod(method, BindingFlags.Static | BindingFlags.NonPublic | BindingFlags.Public)!.Invoke(null, args);

    internal static void Say(string text) { if (Interactive) Console.WriteLine(text); }

    /// <summary>Runs work on the UI loop thread and waits for its synchronous part (and its task, if any).</summary>
    public static T Run<T>(Func<T> work)
    {
        if (!loop.IsDispatchRequired)
            return work();
        var done = new TaskCompletionSource<T>(TaskCreationOptions.RunContinuationsAsynchronously);
        loop.Dispatch(() => { try { done.SetResult(work()); } catch (Exception e) { done.SetException(e); } });
        return done.Task.GetAwaiter().GetResult();
    }

    public static void Run(Action work) => Run(() => { work(); return 0; });

    /// <summary>Waits until the UI loop has had nothing to do for quietMs (at most maxMs).</summary>
    public static void WaitIdle(int quietMs = 300, int maxMs = 15000) => loop.WaitIdle(quietMs, maxMs);

    /// <summary>Builds the app as a platform does: MauiProgram, the App, its window with the first page.</summary>
    public static Window StartApp()
    {
        return Run(() =>
        {
            var mauiApp = HealthCare.MauiProgram.CreateMauiApp();
            var context = new MauiContext(mauiApp.Services);
            var app = (IApplication)mauiApp.Services.GetRequiredService<IApplication>();
            app.Handler = new HostHandler(context);   // hands the context down (services for shell page templates)
            Window = (Window)app.CreateWindow(new ActivationState(context));
            Window.Handler = new HostHandler(context);
            AttachAlerts(Window);
            Window.PropertyChanged += (s, e) => { if (e.PropertyName == nameof(Window.Page)) loop.Dispatch(() => AttachAlerts((Window)s)); };
            ((IWindow)Window).Created();
            ((IWindow)Window).Activated();
            return Window;
        });
    }

    /// <summary>Routes the window's alerts and action sheets to Ask (a platform subscribes its own dialogs;
    /// the window drops that subscription each time its page changes, so call it again then).</summary>
    public static void AttachAlerts(Window window)
    {
        var controls = typeof(Page).Assembly;
        var manager = typeof(Window).GetProperty("AlertManager", BindingFlags.Instance | BindingFlags.NonPublic)!.GetValue(window);
        var none = System.Linq.Expressions.Expression.Constant(null, controls.GetType("Microsoft.Maui.Controls.Platform.IAlertManagerSubscription")!);
        var subscription = Activator.CreateInstance(controls.GetType("Microsoft.Maui.Controls.Platform.DelegateAlertSubscription")!,
            (Func<Page, AlertArguments, Task<bool>>)((page, a) => Alert(a)),
            (Func<Page, ActionSheetArguments, Task<string>>)((page, a) => ActionSheet(a)),
            (Func<Page, PromptArguments, Task<string>>)((page, a) => Ask(new Dialog { Kind = "prompt", Title = a.Title, Message = a.Message, Cancel = a.Cancel })),
            System.Linq.Expressions.Expression.Lambda(none).Compile());
        manager!.GetType().GetField("_subscription", BindingFlags.Instance | BindingFlags.NonPublic)!.SetValue(manager, subscription);
    }

    static async Task<bool> Alert(AlertArguments a)
    {
        var d = new Dialog { Kind = "alert", Title = a.Title, Message = a.Message, Cancel = a.Cancel };
        if (a.Accept != null) d.Choices.Add(a.Accept);
        if (a.Cancel != null) d.Choices.Add(a.Cancel);
        var answer = await Ask(d);
        return a.Accept != null && answer == a.Accept;
    }

    static Task<string> ActionSheet(ActionSheetArguments a)
    {
        var d = new Dialog { Kind = "sheet", Title = a.Title, Cancel = a.Cancel };
        d.Choices.AddRange(a.Buttons ?? []);
        if (a.Destruction != null) d.Choices.Add(a.Destruction);
        if (a.Cancel != null) d.Choices.Add(a.Cancel);
        return Ask(d);
    }

    /// <summary>Puts a dialog to the test's AutoAnswer, or the console user; with neither it is cancelled.</summary>
    public static Task<string> Ask(Dialog d)
    {
        lock (Dialogs) Dialogs.Add(d);
        if (AutoAnswer != null)
            d.Reply(AutoAnswer(d));
        else if (Interactive)
            Pending.Add(d);
        else
            d.Reply(d.Cancel);
        return d.Done.Task;
    }
}

/// <summary>The application's and window's handler: no native object behind it, only the context it hands down.</summary>
sealed class HostHandler : Microsoft.Maui.Handlers.ElementHandler<IElement, object>
{
    public HostHandler(IMauiContext context) : base(new PropertyMapper<IElement, HostHandler>()) => SetMauiContext(context);

    protected override object CreatePlatformElement() => new();
}

/// <summary>The UI loop: one thread running dispatched work in order, with its SynchronizationContext.</summary>
sealed class UiLoop : SynchronizationContext, IDispatcher, IDispatcherProvider
{
    readonly BlockingCollection<Action> queue = new();
    readonly Thread thread;
    int running;
    long lastWork = Environment.TickCount64;

    public UiLoop()
    {
        thread = new Thread(() =>
        {
            SetSynchronizationContext(this);
            foreach (var work in queue.GetConsumingEnumerable())
            {
                Interlocked.Exchange(ref running, 1);
                try { work(); }
                catch (Exception e) { Console.Error.WriteLine("[ui] " + e); }
                lastWork = Environment.TickCount64;
                Interlocked.Exchange(ref running, 0);
            }
        }) { IsBackground = true, Name = "UI" };
        thread.Start();
    }

    public bool IsDispatchRequired => Thread.CurrentThread != thread;
    public bool Dispatch(Action action) { lastWork = Environment.TickCount64; queue.Add(action); return true; }
    public bool DispatchDelayed(TimeSpan delay, Action action) { Task.Delay(delay).ContinueWith(_ => Dispatch(action)); return true; }
    public IDispatcherTimer CreateTimer() => new UiTimer(this);
    public IDispatcher GetForCurrentThread() => this;
    public override void Post(SendOrPostCallback d, object state) => Dispatch(() => d(state));
    public override void Send(SendOrPostCallback d, object state) => HostPlatform.Run(() => d(state));
    public override SynchronizationContext CreateCopy() => this;

    public void WaitIdle(int quietMs, int maxMs)
    {
        var end = Environment.TickCount64 + maxMs;
        lastWork = Math.Max(lastWork, Environment.TickCount64 - quietMs / 2);   // let work just set off arrive
        while (Environment.TickCount64 < end && (queue.Count > 0 || running == 1 || Environment.TickCount64 - lastWork < quietMs))
            Thread.Sleep(20);
    }
}

sealed class UiTimer(UiLoop loop) : IDispatcherTimer
{
    Timer timer;
    public TimeSpan Interval { get; set; }
    public bool IsRepeating { get; set; } = true;
    public bool IsRunning => timer != null;
    public event EventHandler Tick;

    public void Start()
    {
        Stop();
        timer = new Timer(_ => loop.Dispatch(() =>
        {
            if (!IsRunning) return;
            if (!IsRepeating) Stop();
            Tick?.Invoke(this, EventArgs.Empty);
        }), null, Interval, IsRepeating ? Interval : Timeout.InfiniteTimeSpan);
    }

    public void Stop() { timer?.Dispose(); timer = null; }
}

sealed class HostConnectivity : IConnectivity
{
    public IEnumerable<ConnectionProfile> ConnectionProfiles => [ConnectionProfile.WiFi];
    public NetworkAccess NetworkAccess => NetworkAccess.Internet;
    public event EventHandler<ConnectivityChangedEventArgs> ConnectivityChanged { add { } remove { } }
}

/// <summary>Preferences kept in one JSON file: shared name, then key, then the value as text.</summary>
sealed class FilePreferences(string path) : IPreferences
{
    readonly Dictionary<string, Dictionary<string, string>> all = File.Exists(path)
        ? JsonSerializer.Deserialize<Dictionary<string, Dictionary<string, string>>>(File.ReadAllText(path)) : new();

    Dictionary<string, string> Of(string shared) => all.TryGetValue(shared ?? "", out var d) ? d : all[shared ?? ""] = new();
    void Save() => File.WriteAllText(path, JsonSerializer.Serialize(all));

    public bool ContainsKey(string key, string sharedName) { lock (all) return Of(sharedName).ContainsKey(key); }
    public void Remove(string key, string sharedName) { lock (all) { Of(sharedName).Remove(key); Save(); } }
    public void Clear(string sharedName) { lock (all) { Of(sharedName).Clear(); Save(); } }

    public void Set<T>(string key, T value, string sharedName)
    {
        lock (all)
        {
            if (value == null) Of(sharedName).Remove(key);
            else Of(sharedName)[key] = value is DateTime t ? t.ToBinary().ToString() : Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture);
            Save();
        }
    }

    public T Get<T>(string key, T defaultValue, string sharedName)
    {
        lock (all)
        {
            if (!Of(sharedName).TryGetValue(key, out var text)) return defaultValue;
            if (typeof(T) == typeof(DateTime)) return (T)(object)DateTime.FromBinary(long.Parse(text));
            if (typeof(T) == typeof(DateTimeOffset)) return (T)(object)DateTimeOffset.Parse(text, System.Globalization.CultureInfo.InvariantCulture);
            return (T)Convert.ChangeType(text, typeof(T), System.Globalization.CultureInfo.InvariantCulture);
        }
    }
}

/// <summary>App data in the host's data folder; package files are the app's raw resources in its output.</summary>
sealed class HostFileSystem(string dataDir) : IFileSystem
{
    static string PackageFile(string name) => Path.Combine(AppContext.BaseDirectory, "Resources", "Raw", name);
    public string CacheDirectory => Directory.CreateDirectory(Path.Combine(dataDir, "cache")).FullName;
    public string AppDataDirectory => dataDir;
    public Task<Stream> OpenAppPackageFileAsync(string filename) => Task.FromResult<Stream>(File.OpenRead(PackageFile(filename)));
    public Task<bool> AppPackageFileExistsAsync(string filename) => Task.FromResult(File.Exists(PackageFile(filename)));
}

/// <summary>Launcher, browser and dialer: say what they would open or dial.</summary>
sealed class HostLauncher : ILauncher, IBrowser, IPhoneDialer
{
    static bool Show(string what)
    {
        lock (HostPlatform.Opened) HostPlatform.Opened.Add(what);
        HostPlatform.Say("[" + what + "]");
        return true;
    }

    public Task<bool> CanOpenAsync(Uri uri) => Task.FromResult(true);
    public Task<bool> OpenAsync(Uri uri) => Task.FromResult(Show("launcher: open " + uri));
    public Task<bool> OpenAsync(OpenFileRequest request) => Task.FromResult(Show("launcher: open file " + request.File?.FullPath));
    public Task<bool> TryOpenAsync(Uri uri) => OpenAsync(uri);
    public Task<bool> OpenAsync(Uri uri, BrowserLaunchOptions options) => Task.FromResult(Show("browser: open " + uri));
    public bool IsSupported => true;
    public void Open(string number) => Show("dialer: dial " + number);
}

/// <summary>File picker: asks for a path (console or the test's answer).</summary>
sealed class HostFilePicker : IFilePicker
{
    public async Task<FileResult> PickAsync(PickOptions options)
    {
        var path = await HostPlatform.Ask(new Dialog { Kind = "file", Title = options?.PickerTitle ?? "Pick a file", Message = "type a path (empty cancels)" });
        return string.IsNullOrWhiteSpace(path) ? null : new FileResult(Path.GetFullPath(path.Trim()));
    }

    public async Task<IEnumerable<FileResult>> PickMultipleAsync(PickOptions options)
    {
        var one = await PickAsync(options);
        return one == null ? [] : [one];
    }
}

/// <summary>The platform methods that the reference Essentials build leaves throwing and that have no setter,
/// given bodies by runtime patching (before FilePickerFileType's type initializer first runs).</summary>
static class PlatformPatches
{
    /// <summary>The MIME types of each of FilePickerFileType's platform methods (its type initializer calls all five).</summary>
    static readonly Dictionary<string, string[]> fileTypes = new()
    {
        ["PlatformImageFileType"] = ["image/*"], ["PlatformPngFileType"] = ["image/png"], ["PlatformJpegFileType"] = ["image/jpeg"],
        ["PlatformVideoFileType"] = ["video/*"], ["PlatformPdfFileType"] = ["application/pdf"]
    };

    public static void Apply()
    {
        var harmony = new HarmonyLib.Harmony("PhoneHost.PlatformPatches");
        foreach (var name in fileTypes.Keys)
            harmony.Patch(HarmonyLib.AccessTools.Method(typeof(FilePickerFileType), name), prefix: new(typeof(PlatformPatches), nameof(FileType)));
        harmony.Patch(HarmonyLib.AccessTools.Method(typeof(FileBase), "PlatformOpenReadAsync"), prefix: new(typeof(PlatformPatches), nameof(OpenRead)));
    }

    static bool FileType(MethodBase __originalMethod, ref FilePickerFileType __result)
    {
        __result = new FilePickerFileType(new Dictionary<DevicePlatform, IEnumerable<string>> { [DeviceInfo.Current.Platform] = fileTypes[__originalMethod.Name] });
        return false;
    }

    static bool OpenRead(FileBase __instance, ref Task<Stream> __result)
    {
        __result = Task.FromResult<Stream>(File.OpenRead(__instance.FullPath));
        return false;
    }
}

/// <summary>Named font sizes (FontSize="Large" and the like) in a phone's usual points.</summary>
sealed class FontSizes : IFontNamedSizeService
{
    public double GetNamedSize(NamedSize size, Type targetElementType, bool useOldSizes) => size switch
    {
        NamedSize.Micro => 10, NamedSize.Small => 12, NamedSize.Medium => 16, NamedSize.Large => 20,
        NamedSize.Title => 24, NamedSize.Subtitle => 18, NamedSize.Header => 32, NamedSize.Caption => 12,
        _ => 14
    };
}

sealed class HostDeviceInfo : IDeviceInfo
{
    public string Model => "PhoneHost";
    public string Manufacturer => "stand-in";
    public string Name => Environment.MachineName;
    public string VersionString => "14";
    public Version Version => new(14, 0);
    public DevicePlatform Platform => DevicePlatform.Android;
    public DeviceIdiom Idiom => DeviceIdiom.Phone;
    public DeviceType DeviceType => DeviceType.Virtual;
}

/// <summary>App info from the app's own assembly (its name and the project's version).</summary>
sealed class HostAppInfo : IAppInfo
{
    static readonly Assembly app = typeof(HealthCare.MauiProgram).Assembly;
    public string PackageName => app.GetName().Name;
    public string Name => app.GetName().Name;
    public string VersionString => (app.GetCustomAttribute<AssemblyInformationalVersionAttribute>()?.InformationalVersion ?? Version.ToString()).Split('+')[0];
    public Version Version => app.GetName().Version;
    public string BuildString => Version.Build.ToString();
    public void ShowSettingsUI() => HostPlatform.Say("[settings]");
    public AppTheme RequestedTheme => AppTheme.Light;
    public AppPackagingModel PackagingModel => AppPackagingModel.Packaged;
    public LayoutDirection RequestedLayoutDirection => LayoutDirection.LeftToRight;
}
