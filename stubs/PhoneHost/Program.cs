// Stand-in for the phone that runs the HealthCare app: starts it on the host platform and lets a user
// drive it from the console. Usage: HEALTHCARE_API=<server> dotnet run --project stubs/PhoneHost [-- data-folder]
// Commands: N tap element N | t N text | p N index | d N yyyy-MM-dd (or HH:mm) | b back | tab N | r | q.
// A dialog is answered with the number of its choice (a file pick or prompt: with the text).
using PhoneHost;

Console.OutputEncoding = System.Text.Encoding.UTF8;
var dataDir = args.Length > 0 ? args[0]
    : Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "HealthCare.PhoneHost");
HostPlatform.Interactive = true;
HostPlatform.Install(dataDir);
var screen = new Screen(HostPlatform.StartApp());
Console.WriteLine("commands: N tap | t N text | p N index | d N yyyy-MM-dd | b back | tab N | r refresh | q quit");

while (true)
{
    HostPlatform.WaitIdle();
    if (HostPlatform.Pending.TryTake(out var dialog))
    {
        Console.WriteLine($"[{dialog.Kind}] {dialog.Title}: {dialog.Message}");
        for (int i = 0; i < dialog.Choices.Count; i++)
            Console.WriteLine($"  {i + 1}) {dialog.Choices[i]}");
        Console.Write("answer> ");
        var reply = Console.ReadLine();
        if (reply == null) break;
        dialog.Reply(dialog.Kind is "file" or "prompt" ? reply
            : int.TryParse(reply, out var n) && n >= 1 && n <= dialog.Choices.Count ? dialog.Choices[n - 1] : dialog.Cancel);
        continue;
    }
    string text;
    try { text = HostPlatform.Run(screen.Render); }
    catch (Exception e) { text = "? " + (e.InnerException ?? e).Message + "\n"; }
    for (int i = 0; i < 50 && text.Contains("(loading...)") && HostPlatform.Pending.Count == 0; i++)
    {
        Thread.Sleep(200);   // the page waits on the server: show it once it is done
        HostPlatform.WaitIdle();
        try { text = HostPlatform.Run(screen.Render); } catch { }
    }
    if (HostPlatform.Pending.Count > 0) continue;
    Console.Write(text);
    Console.Write("> ");
    var line = Console.ReadLine();
    if (line == null) break;
    try
    {
        if (!HostPlatform.Run(() => screen.Do(line))) break;
    }
    catch (Exception e)
    {
        Console.WriteLine("? " + (e.InnerException ?? e).Message);
    }
}
