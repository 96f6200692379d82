// Stand-in order server at the client's PostUrl (/order/): answers the command named in
// HeaderInformation/CommandName. Orders wait as XML files in $STANDIN_DATA/queue/ (first name in
// ordinal order first; POST /feed puts one there) and move to served/<OrderId>.xml when sent.
// Every command is logged to received.log (GET /log).
using System.Globalization;
using System.Xml;
using System.Xml.Linq;

static class OrderServer
{
    static readonly object queueLock = new();

    public static void Map(WebApplication app)
    {
        app.MapPost("/order", Command);
        app.MapPost("/feed", Feed);
        app.MapGet("/log", () => Results.Text(File.Exists(Store.PathOf("received.log")) ? File.ReadAllText(Store.PathOf("received.log")) : ""));
    }

    static async Task<IResult> Command(HttpRequest request)
    {
        var body = await new StreamReader(request.Body).ReadToEndAsync();
        XElement root;
        try { root = XDocument.Parse(body).Root; }
        catch (XmlException) { Store.Log("BadRequest"); return Results.BadRequest(); }
        var head = root.Element("HeaderInformation");
        var data = root.Element("Data") ?? new XElement("Data");
        string H(string name) => (string)head?.Element(name) ?? "";
        var command = H("CommandName");
        var line = command + string.Concat(data.Elements().Select(e => $"\t{e.Name.LocalName}={e.Value}"))
            + $"\tUserId={H("UserId")}\tClientMachineId={H("ClientMachineId")}";

        // The machine id is the disk serial followed by the location id the server knows.
        var location = Store.Setting("ClientLocationId");
        var refusal = H("UserId") != Store.Setting("UserId") || H("Password") != Store.Setting("Password") ? "Client not authenticated"
            : location.ToUpper() == "UNDEFINED" || !H("ClientMachineId").EndsWith(location) ? "Client not registered" : null;
        if (refusal != null)
        {
            Store.Log(line + "\tResult=" + refusal);
            return Xml(ClientError(command == "GetPendingOrders" ? "evteRenCommand" : "pAppCommand", refusal));
        }

        string result, reply;
        var server = XDocument.Parse(Store.Read("ServerSettings.xml")).Root;
        switch (command)
        {
            case "GetPendingOrders":
                reply = NextOrder(out result);
                break;
            case "OrderReceivedStatus":
            case "CheckIM":
                result = "Success";
                reply = Answer(root, data, 0, result);
                break;
            case "setConfirmation":
                result = Confirm(data);
                reply = Answer(root, data, result == "Confirmed" ? 0 : 1, result);
                break;
            case "GetVersionDetails":
                var table = server.Element("Table");
                var current = File.Exists(Store.PathOf("version.txt")) ? File.ReadAllText(Store.PathOf("version.txt")).Trim() : (string)table.Element("CurrentVersion");
                reply = new XElement("NewDataSet", new XElement("Table",
                    new XElement("CurrentVersion", current), table.Element("NewVersion"))).ToString(SaveOptions.DisableFormatting);
                result = $"CurrentVersion={current} NewVersion={(string)table.Element("NewVersion")}";
                break;
            case "SetVersionDetails":
                var version = data.Elements().FirstOrDefault()?.Value.Trim() ?? "";
                File.WriteAllText(Store.PathOf("version.txt"), version);
                result = "Recorded " + version;
                reply = Answer(root, data, 0, result);
                break;
            case "GetPosURLs":
                result = "Success";
                reply = Answer(root, server.Element("PosURLs"), 0, result);
                break;
            default:
                result = "Unknown command";
                reply = Answer(root, data, 1, result);
                break;
        }
        Store.Log(line + "\tResult=" + result);
        return Xml(reply);
    }

    static IResult Xml(string text) => Results.Text(text, "text/xml");

    /// <summary>The reply the client reads as a client error: Data/EventId and Data/EventDescription.</summary>
    static string ClientError(string rootName, string text) =>
        new XElement(rootName,
            new XElement("HeaderInformation", new XElement("CommandName", "GetPendingOrders_Response")),
            new XElement("Data", new XElement("EventId", text == "Client not authenticated" ? 1 : 2), new XElement("EventDescription", text)),
            new XElement("Error", new XElement("ErrorNumber", 0), new XElement("ErrorDescription", ""))).ToString(SaveOptions.DisableFormatting);

    /// <summary>Same document as the request: &lt;command&gt;_Response, the given Data, the outcome in Error.</summary>
    static string Answer(XElement request, XElement data, int errorNumber, string text) =>
        new XElement(request.Name.LocalName,
            new XElement("HeaderInformation", new XElement("CommandName", (string)request.Element("HeaderInformation")?.Element("CommandName") + "_Response")),
            new XElement("Data", data.Elements()),
            new XElement("Error", new XElement("ErrorNumber", errorNumber), new XElement("ErrorDescription", text))).ToString(SaveOptions.DisableFormatting);

    /// <summary>Takes the first waiting order; its TimeOutAt is now plus the configured TotalTimeOut (ms).</summary>
    static string NextOrder(out string result)
    {
        lock (queueLock)
        {
            foreach (var file in Directory.GetFiles(Store.PathOf("queue"), "*.xml").OrderBy(f => f, StringComparer.Ordinal))
            {
                XDocument doc;
                try { doc = XDocument.Load(file); }
                catch (XmlException) { doc = null; }
                var order = doc?.Root.Element("Order");
                if (order?.Element("OrderId") == null)
                {
                    File.Move(file, file + ".bad", true);
                    Store.Log($"Queue\tFile={Path.GetFileName(file)}\tResult=Not an order, renamed .bad");
                    continue;
                }
                var timeOutAt = DateTime.Now.AddMilliseconds(double.Parse(Store.Setting("TotalTimeOut"), CultureInfo.InvariantCulture));
                order.SetElementValue("TimeOutAt", timeOutAt.ToString("M/d/yyyy h:mm:ss tt", CultureInfo.InvariantCulture));
                Directory.CreateDirectory(Store.PathOf("served"));
                doc.Save(Path.Combine(Store.PathOf("served"), (string)order.Element("OrderId") + ".xml"));
                File.Delete(file);
                result = $"Served OrderId={(string)order.Element("OrderId")} OrderNumber={(string)order.Element("OrderNumber")} ConfirmationCode={(string)order.Element("ConfirmationCode")}";
                return doc.Root.ToString(SaveOptions.DisableFormatting);
            }
        }
        result = "None waiting";
        return "";
    }

    /// <summary>Checks the code against the order as it was served.</summary>
    static string Confirm(XElement data)
    {
        var served = Path.Combine(Store.PathOf("served"), (string)data.Element("OrderId") + ".xml");
        if (!File.Exists(served)) return "Unknown order";
        var code = (string)XDocument.Load(served).Root.Element("Order").Element("ConfirmationCode");
        return code == (string)data.Element("ConfirmationCode") ? "Confirmed" : "Wrong code";
    }

    /// <summary>Queues the posted order XML (or, with an empty body, data/SampleOrder.xml). Query
    /// values replace Order elements of the same name, e.g. ?OrderId=2&amp;OrderNumber=ETB_2&amp;ConfirmationCode=45.</summary>
    static async Task<IResult> Feed(HttpRequest request)
    {
        var body = await new StreamReader(request.Body).ReadToEndAsync();
        XDocument doc;
        try { doc = XDocument.Parse(body.Trim().Length > 0 ? body : Store.Read("SampleOrder.xml")); }
        catch (XmlException e) { return Results.Text(e.Message + "\n", statusCode: 400); }
        var order = doc.Root.Element("Order");
        if (doc.Root.Name != "OrderXMLDS" || order?.Element("OrderId") == null)
            return Results.Text("An order needs /OrderXMLDS/Order/OrderId.\n", statusCode: 400);
        foreach (var q in request.Query)
            if (order.Element(q.Key) != null) order.SetElementValue(q.Key, q.Value.ToString());
        var name = $"{DateTime.UtcNow:yyyyMMddHHmmssfffffff}-{(string)order.Element("OrderId")}.xml";
        doc.Save(Path.Combine(Store.PathOf("queue"), name));
        return Results.Text(name + "\n");
    }
}
