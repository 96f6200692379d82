// Stand-in server state: the data folder (STANDIN_DATA), the files shipped in data/ beside the
// program, and the log of what the client sent (received.log).
using System.Xml.Linq;

static class Store
{
    public static string Dir;
    public static int Port;
    static readonly object logLock = new();

    public static string PathOf(string name) => Path.Combine(Dir, name);

    /// <summary>A file of that name in the data folder wins over the shipped one. URLs follow the port.</summary>
    public static string Read(string name)
    {
        var own = PathOf(name);
        var text = File.ReadAllText(File.Exists(own) ? own : Path.Combine(AppContext.BaseDirectory, "data", name));
        return text.Replace("127.0.0.1:18080", "127.0.0.1:" + Port);
    }

    /// <summary>A value of the served ConfigSettings.xml (the client's settings are the server's too).</summary>
    public static string Setting(string name) =>
        (string)XDocument.Parse(Read("ConfigSettings.xml")).Root.Element("Settings").Element(name) ?? "";

    /// <summary>One line per request: time, then tab-separated fields.</summary>
    public static void Log(string line)
    {
        lock (logLock)
            File.AppendAllText(PathOf("received.log"), DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss") + "\t" + line + "\n");
    }
}
