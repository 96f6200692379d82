// Stand-in NCC point-of-sale terminal: a TCP listener on 127.0.0.1 at the served settings' Port
// (the client's Config.Port). The client writes one REQUEST document and reads one answer on the
// same connection, with no other framing, so a document ends at </REQUEST> (or when the client
// closes its side). Each document is kept as $STANDIN_DATA/ncc/<n>.xml (GET /ncc/last gives the
// newest), logged to received.log, and answered with a RESPONSE document: STATUS OK and the
// terminal's check number, or STATUS ERROR and what is wrong with it.
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Xml;
using System.Xml.Linq;

static class NccTerminal
{
    static readonly object saveLock = new();

    public static void Start(WebApplication app)
    {
        app.MapGet("/ncc/last", () =>
        {
            var last = Directory.Exists(Store.PathOf("ncc"))
                ? Directory.GetFiles(Store.PathOf("ncc"), "*.xml").OrderBy(f => int.Parse(Path.GetFileNameWithoutExtension(f))).LastOrDefault() : null;
            return last == null ? Results.NotFound() : Results.Text(File.ReadAllText(last), "text/xml");
        });
        var listener = new TcpListener(IPAddress.Loopback, int.Parse(Store.Setting("Port")));
        // A second stand-in server (on another HTTP port) leaves the terminal to the first.
        try { listener.Start(); }
        catch (SocketException e) { Console.WriteLine($"NCC terminal not started: {e.Message}"); return; }
        app.Lifetime.ApplicationStopping.Register(listener.Stop);
        _ = Task.Run(async () =>
        {
            while (true)
            {
                TcpClient client;
                try { client = await listener.AcceptTcpClientAsync(); }
                catch (Exception e) when (e is SocketException or ObjectDisposedException) { return; }
                _ = Task.Run(() => Serve(client));
            }
        });
    }

    static async Task Serve(TcpClient client)
    {
        using (client)
        {
            var stream = client.GetStream();
            var text = new StringBuilder();
            var buffer = new byte[8192];
            using var timeout = new CancellationTokenSource(TimeSpan.FromSeconds(30));
            try
            {
                int read;
                while (!text.ToString().Contains("</REQUEST>") && (read = await stream.ReadAsync(buffer, timeout.Token)) > 0)
                    text.Append(Encoding.ASCII.GetString(buffer, 0, read));
            }
            catch (Exception e) when (e is IOException or OperationCanceledException) { }
            if (text.Length == 0) return;

            string number;
            lock (saveLock)
            {
                Directory.CreateDirectory(Store.PathOf("ncc"));
                number = (Directory.GetFiles(Store.PathOf("ncc"), "*.xml").Length + 1).ToString();
                File.WriteAllText(Path.Combine(Store.PathOf("ncc"), number + ".xml"), text.ToString());
            }
            var answer = Answer(text.ToString(), number, out var line);
            Store.Log($"NCC\tFile=ncc/{number}.xml\t{line}");
            var bytes = Encoding.ASCII.GetBytes("<?xml version=\"1.0\" encoding=\"UTF-8\"?>\n" + answer.ToString(SaveOptions.DisableFormatting));
            try { await stream.WriteAsync(bytes, timeout.Token); }
            catch (Exception e) when (e is IOException or OperationCanceledException) { }
        }
    }

    static XElement Answer(string text, string number, out string line)
    {
        XElement request = null;
        try { request = XDocument.Parse(text.Trim()).Root; }
        catch (XmlException) { }
        var login = (string)request?.Element("LOGIN_CODE") ?? "";
        var items = request?.Element("ITEMS")?.Elements("LINE_ITEM").ToList() ?? new();
        var error = request?.Name != "REQUEST" ? "Not a REQUEST document"
            : (string)request.Element("COMMAND") != "SUBMIT_ORDER" ? "Unknown command"
            : login.Trim() == "" || login.Contains("#$#") ? "No LOGIN_CODE"
            : items.Count == 0 ? "No items" : null;
        line = $"COMMAND={(string)request?.Element("COMMAND")}\tLOGIN_CODE={login}\tItems={items.Count}\tResult={error ?? "OK"}";
        return new XElement("RESPONSE",
            new XElement("COMMAND", (string)request?.Element("COMMAND") ?? ""),
            new XElement("STATUS", error == null ? "OK" : "ERROR"),
            error == null ? new XElement("CHECK_NUMBER", number) : new XElement("ERROR_DESC", error));
    }
}
