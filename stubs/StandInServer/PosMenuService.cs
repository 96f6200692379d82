// Stand-in for the online ordering site's menu service that the POS settings screen reaches through
// the GetPosURLs answer: POST /poscatch/menu/?RL=<location> takes a menu XML (an empty reply means
// taken, any other text is why it was refused); GET /poscatch/mapping.xml answers the online-to-POS
// item mapping built from the menu last taken for the client's location. Menus: $STANDIN_DATA/menu/.
using System.Xml;
using System.Xml.Linq;

static class PosMenuService
{
    public static void Map(WebApplication app)
    {
        app.MapPost("/poscatch/menu", TakeMenu);
        app.MapGet("/poscatch/mapping.xml", Mapping);
    }

    static string MenuFile(string location) => Path.Combine(Store.PathOf("menu"), location + ".xml");

    static async Task<IResult> TakeMenu(HttpRequest request)
    {
        var location = request.Query["RL"].ToString();
        var body = await new StreamReader(request.Body).ReadToEndAsync();
        string result;
        var items = 0;
        if (location != Store.Setting("ClientLocationId"))
            result = "Unknown restaurant location " + location;
        else
        {
            try
            {
                var menu = XDocument.Parse(body);
                items = menu.Root.Elements("MenuItems").Count();
                result = items > 0 ? "" : "The menu has no MenuItems";
                if (items > 0)
                {
                    Directory.CreateDirectory(Store.PathOf("menu"));
                    menu.Save(MenuFile(location));
                }
            }
            catch (XmlException e) { result = "The menu is not XML: " + e.Message; }
        }
        Store.Log($"MenuUpload\tRL={location}\tItems={items}\tResult={(result == "" ? "Taken" : result)}");
        return Results.Text(result);
    }

    static IResult Mapping()
    {
        var location = Store.Setting("ClientLocationId");
        if (!File.Exists(MenuFile(location)))
        {
            Store.Log($"Mapping\tRL={location}\tResult=No menu");
            return Results.Text("No menu taken for location " + location, statusCode: 404);
        }
        var items = XDocument.Load(MenuFile(location)).Root.Elements("MenuItems").ToList();
        var mapping = new XElement("MappingXML", items.Select(i => new XElement("ItemMapping",
            new XElement("OnlineItemId", location + "-" + (string)i.Element("MenuItemId")),
            new XElement("POSItemId", (string)i.Element("MenuItemId")),
            new XElement("ItemName", (string)i.Element("MenuItemText")))));
        Store.Log($"Mapping\tRL={location}\tItems={items.Count}");
        return Results.Text(mapping.ToString(), "text/xml");
    }
}
