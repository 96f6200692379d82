// Stand-in restaurant admin service at the client's AdminWebServiceURL (/admin/{endpoint}). The
// client posts {"postdata": base64 of a JSON request} and reads {"data": base64 of a JSON reply}
// with Code ("0" is success) and Message. Requests must carry the admin user, password and
// restaurant of ServerSettings.xml/Admin. The calendar, the day schedules and the schedule
// definitions it is sent, and the orders it cancelled, are kept in $STANDIN_DATA/admin.json.
// Every call is logged to received.log (GET /log).
using System.Text;
using System.Text.Json;
using System.Text.Json.Nodes;
using System.Xml.Linq;

static class AdminService
{
    static readonly object stateLock = new();
    static readonly string[] days = { "MonSchedule", "TueSchedule", "WedSchedule", "ThuSchedule", "FriSchedule", "SatSchedule", "SunSchedule" };
    static readonly string[] masks = { "PrevYearMask", "ThisYearMask", "NextYearMask" };
    static readonly string[] times = { "Name", "OT1", "CT1", "OT2", "CT2", "FirstDel", "LastDel", "FirstOrd", "LastOrd" };

    public static void Map(WebApplication app) => app.MapPost("/admin/{endpoint}", Call);

    static async Task<IResult> Call(string endpoint, HttpRequest request)
    {
        JsonObject req;
        try
        {
            var body = JsonNode.Parse(await new StreamReader(request.Body).ReadToEndAsync());
            req = JsonNode.Parse(Encoding.UTF8.GetString(Convert.FromBase64String((string)body["postdata"]))).AsObject();
        }
        catch (Exception)
        {
            Store.Log($"{endpoint}\tResult=Bad request");
            return Results.BadRequest();
        }
        string S(string name) => req[name]?.ToString() ?? "";
        var line = $"{endpoint}\tRestId={S("RestId")}\tAdminUsername={S("AdminUsername")}";
        if (S("OrderId") != "") line += $"\tOrderId={S("OrderId")}";

        var admin = XDocument.Parse(Store.Read("ServerSettings.xml")).Root.Element("Admin");
        var reply = new JsonObject();
        if (S("AdminUsername") != (string)admin.Element("AdminUsername") || S("AdminPassword") != (string)admin.Element("AdminPassword"))
            Fail(reply, "1", "Invalid admin username or password.");
        else if (S("RestId") != (string)admin.Element("RestId"))
            Fail(reply, "2", $"Restaurant {S("RestId")} is not managed by this admin user.");
        else
            lock (stateLock)
            {
                var state = File.Exists(Store.PathOf("admin.json")) ? JsonNode.Parse(File.ReadAllText(Store.PathOf("admin.json"))).AsObject() : new JsonObject();
                var calendar = Part(state, "Calendar");
                var week = Part(state, "Days");
                var schedules = state["Schedules"] as JsonArray ?? (JsonArray)(state["Schedules"] = new JsonArray());
                var cancelled = state["CancelledOrders"] as JsonArray ?? (JsonArray)(state["CancelledOrders"] = new JsonArray());
                switch (endpoint)
                {
                    case "paGetRestCalender":
                        Ok(reply, "Calendar found.", S("RestId"));
                        foreach (var m in masks) reply[m] = calendar[m]?.ToString();
                        break;
                    case "paSetRestCalender":
                        foreach (var m in masks) calendar[m] = req[m]?.ToString();
                        Ok(reply, "Calendar saved.", S("RestId"));
                        break;
                    case "paGetRestSchedule":
                        Ok(reply, "Schedule found.", S("RestId"));
                        foreach (var d in days) reply[d] = week[d]?.ToString();
                        reply["RestScheduleDetail"] = schedules.DeepClone();
                        break;
                    case "paSetRestCalSchedule":
                        foreach (var d in days) week[d] = req[d]?.ToString();
                        Ok(reply, "Weekly schedule saved.", S("RestId"));
                        break;
                    case "paSetRestSchedule":
                        SaveSchedule(req, schedules, reply);
                        break;
                    case "paCancelOrder":
                        CancelOrder(S("OrderId"), S("RestId"), cancelled, reply);
                        break;
                    default:
                        Store.Log(line + "\tResult=Unknown endpoint");
                        return Results.NotFound();
                }
                File.WriteAllText(Store.PathOf("admin.json"), state.ToJsonString(new JsonSerializerOptions { WriteIndented = true }));
            }
        Store.Log(line + $"\tResult={reply["Code"]} {reply["Message"]}");
        var data = Convert.ToBase64String(Encoding.UTF8.GetBytes(reply.ToJsonString()));
        return Results.Text(new JsonObject { ["data"] = data }.ToJsonString(), "text/json");
    }

    static JsonObject Part(JsonObject state, string name) => state[name] as JsonObject ?? (JsonObject)(state[name] = new JsonObject());

    static void Ok(JsonObject reply, string message, string restId)
    {
        Fail(reply, "0", message);
        reply["RestLocationId"] = restId;
    }

    static void Fail(JsonObject reply, string code, string message)
    {
        reply["Code"] = code;
        reply["Message"] = message;
    }

    /// <summary>An empty or "0" RestScheduleId adds a definition under the next free id; another
    /// id replaces that definition. IsClosed and Active are 0/1 (or false/true).</summary>
    static void SaveSchedule(JsonObject req, JsonArray schedules, JsonObject reply)
    {
        static int? Flag(string v) => v switch { "0" or "false" or "False" => 0, "1" or "true" or "True" => 1, _ => null };
        var idText = req["RestScheduleId"]?.ToString() ?? "";
        long.TryParse(idText, out var id);
        int? isClosed = Flag(req["IsClosed"]?.ToString()), active = Flag(req["Active"]?.ToString());
        if (string.IsNullOrWhiteSpace(req["Name"]?.ToString()))
        {
            Fail(reply, "3", "A schedule needs a name.");
            return;
        }
        if (isClosed == null || active == null)
        {
            Fail(reply, "3", "IsClosed and Active must be 0 or 1.");
            return;
        }
        var old = schedules.FirstOrDefault(s => (long)s["RestScheduleId"] == id);
        if (id != 0 && old == null)
        {
            Fail(reply, "4", $"Schedule {idText} not found.");
            return;
        }
        if (old == null)
            id = schedules.Select(s => (long)s["RestScheduleId"]).DefaultIfEmpty(0).Max() + 1;
        var entry = new JsonObject { ["RestScheduleId"] = id };
        foreach (var t in times) entry[t] = req[t]?.ToString();
        entry["IsClosed"] = isClosed;
        entry["Active"] = active;
        if (old != null) schedules[schedules.IndexOf(old)] = entry;
        else schedules.Add(entry);
        Ok(reply, $"Schedule {id} saved.", req["RestId"]?.ToString());
    }

    /// <summary>Cancels an order the order server served to this restaurant, once.</summary>
    static void CancelOrder(string orderId, string restId, JsonArray cancelled, JsonObject reply)
    {
        var served = Path.Combine(Store.PathOf("served"), orderId + ".xml");
        var order = File.Exists(served) ? XDocument.Load(served).Root.Element("Order") : null;
        if (order == null || (string)order.Element("RestLocationId") != restId)
            Fail(reply, "5", $"Order {orderId} not found.");
        else if (cancelled.Any(c => (string)c == orderId))
            Fail(reply, "6", $"Order # {(string)order.Element("OrderNumber")} is already cancelled.");
        else
        {
            cancelled.Add(orderId);
            Ok(reply, $"Order # {(string)order.Element("OrderNumber")} has been cancelled.", restId);
        }
    }
}
