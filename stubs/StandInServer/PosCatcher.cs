// Stand-in POS catcher at the client's POSCatchURL (/poscatch/). The request body is the client's
// POSCatcherRequest JSON encrypted the way the client's talsaTiaCrypt does it; this file mirrors that
// scheme: TripleDES (CBC, PKCS7) with the IV's first 8 bytes and a 16-byte key whose first bytes
// (as many as the key string has characters) are the SHA1 of the key's ASCII bytes zero-padded to
// 16, the rest those padded bytes (given here as its 24-byte form K1 K2 K1, which OpenSSL takes).
// GetNCCOrderXML answers the order that the order stand-in served (served/<OrderId>.xml) as the
// NCC terminal's REQUEST / SUBMIT_ORDER document, with #$#EMPID#$# where the employee id goes; an
// order it never served gets an empty answer. Also starts the NCC terminal stand-in (NccTerminal.cs).
using System.Globalization;
using System.Security.Cryptography;
using System.Text;
using System.Text.Json;
using System.Xml.Linq;

static class PosCatcher
{
    // The key string in Base64, as the client holds it.
    const string KeyBase64 = "bHFiTzlTSEVmaEVvZDdJRQ==";
    static readonly byte[] IV = { 0x12, 0x44, 0x16, 0xEE, 0x88, 0x15, 0xDD, 0x41 };

    public static void Map(WebApplication app)
    {
        app.MapPost("/poscatch", Command);
        NccTerminal.Start(app);
    }

    static byte[] Key()
    {
        var key = Encoding.ASCII.GetString(Convert.FromBase64String(KeyBase64));
        var shared = new byte[16];
        Encoding.ASCII.GetBytes(key, 0, key.Length, shared, 0);
        var hash = SHA1.HashData(shared);
        Array.Copy(hash, shared, key.Length);
        return shared.Concat(shared.Take(8)).ToArray();
    }

    static string Decrypt(string text)
    {
        using var des = TripleDES.Create();
        des.Key = Key();
        return Encoding.ASCII.GetString(des.DecryptCbc(Convert.FromBase64String(text.Trim()), IV));
    }

    static async Task<IResult> Command(HttpRequest request)
    {
        var body = await new StreamReader(request.Body).ReadToEndAsync();
        JsonElement json;
        try { json = JsonDocument.Parse(Decrypt(body)).RootElement; }
        catch (Exception e) when (e is FormatException or CryptographicException or JsonException)
        {
            Store.Log("POSCatch\tResult=Not an encrypted request");
            return Results.BadRequest();
        }
        string J(string name) => json.TryGetProperty(name, out var v) && v.ValueKind == JsonValueKind.String ? v.GetString() : "";
        var line = $"POSCatch\tCommandName={J("CommandName")}\tOrderId={J("OrderId")}";
        if (J("AdminTokenId") != Store.Setting("AdminTokenId"))
        {
            Store.Log(line + "\tResult=Wrong AdminTokenId");
            return Results.StatusCode(403);
        }
        if (J("CommandName") != "GetNCCOrderXML")
        {
            Store.Log(line + "\tResult=Unknown command");
            return Results.BadRequest();
        }
        var served = Path.Combine(Store.PathOf("served"), Path.GetFileName(J("OrderId")) + ".xml");
        if (J("OrderId") == "" || !File.Exists(served))
        {
            Store.Log(line + "\tResult=Unknown order");
            return Results.Text("", "text/xml");
        }
        var doc = SubmitOrder(XDocument.Load(served).Root.Element("Order"));
        Store.Log(line + $"\tResult=SUBMIT_ORDER ITEM_COUNT={(string)doc.Element("ITEM_COUNT")}");
        return Results.Text("<?xml version=\"1.0\" encoding=\"UTF-8\"?>\n" + doc, "text/xml");
    }

    /// <summary>The order as the terminal takes it: one LINE_ITEM per item, portion, add-on option,
    /// note line, charge, address line, discount and tender. PLU values come from the served settings.</summary>
    static XElement SubmitOrder(XElement order)
    {
        string V(XElement e, string name) => ((string)e.Element(name) ?? "").Trim();
        decimal D(XElement e, string name) => decimal.TryParse(V(e, name), NumberStyles.Any, CultureInfo.InvariantCulture, out var d) ? d : 0;
        string Money(decimal d) => d.ToString("N2", CultureInfo.InvariantCulture);
        var items = new XElement("ITEMS");
        var index = 0;
        void Line(string type, string id, string desc, int? level, string qty, string priceName, string price, bool seat = false, bool count = true)
        {
            if (count) index++;
            items.Add(new XElement("LINE_ITEM", new XElement("ITEM_TYPE", type), id == null ? null : new XElement("ITEM_ID", id),
                desc == null ? null : new XElement("ITEM_DESC", desc), new XElement("ITEM_INDEX", index),
                level == null ? null : new XElement("MODIFIER_LEVEL", level), seat ? new XElement("SEAT", 1) : null,
                new XElement("NEW_ITEM", "YES"), qty == null ? null : new XElement("QTY", qty), new XElement(priceName, price)));
        }
        // Notes go out in pieces of at most 18 characters, cut at a word where one ends by the 16th.
        void Notes(string plu, string text, int level)
        {
            text = text.Trim();
            while (text.Length > 0)
            {
                var piece = text;
                if (text.Length > 18)
                {
                    var space = text.LastIndexOf(' ', 16);
                    piece = text.Substring(0, space > 0 ? space : 16).Trim();
                }
                text = text.Substring(piece.Length).Trim();
                Line("PLU", plu, piece, level, "1", "AMOUNT", "0");
            }
        }
        const string Rule = "-----------------";

        foreach (var item in order.Elements("OrderItem"))
        {
            var qty = V(item, "OrderQty");
            Line("PLU", V(item, "OrderItemId"), V(item, "MenuItemName"), 0, qty, "PRICE", Money(D(item, "UnitPrice")), true);
            if (V(item, "PortionName") != "")
                Line("PLU", Store.Setting("AddOnPLU"), V(item, "PortionName"), 1, "1", "PRICE", "0", true);
            foreach (var option in item.Elements("OrderItemAddOn").Elements("MenuAddOnOption"))
            {
                var half = V(option, "Label1").ToLower() switch { "full" => " (F)", "right half" => " (RH)", "left half" => " (LH)", _ => "" };
                if (V(option, "Label2") != "") half = (half == "" ? " " : half) + V(option, "Label2");
                var amount = D(option, "AddOnOptionAmt");
                Line("PLU", Store.Setting("AddOnPLU"), V(option, "AddOnOptionName") + half, 1, qty, "PRICE",
                    amount > 0 ? Money(amount * int.Parse(qty, CultureInfo.InvariantCulture)) : "0", true);
            }
            Notes(Store.Setting("CommentPLU"), V(item, "SpecialInstructions"), 1);
            if (V(item, "NameOfThePerson") != "")
            {
                Line("PLU", Store.Setting("GroupPLU"), "Group Name", 1, "1", "AMOUNT", "0");
                Notes(Store.Setting("GroupPLU"), V(item, "NameOfThePerson"), 2);
            }
        }
        if (D(order, "RestSrvcFee") > 0)
            Line("PLU", Store.Setting("ChargePLU"), "Service Charge", null, "1", "AMOUNT", Money(D(order, "RestSrvcFee")));
        var pickup = V(order, "RestService") == "Pickup";
        if (!pickup)
        {
            var address = Store.Setting("AddressPLU");
            Line("PLU", address, Rule, 1, "1", "AMOUNT", "0");
            Notes(address, (V(order, "DelveryAddr1") + " " + V(order, "DeliveryCity")).Trim(), 1);
            Line("PLU", address, Rule, 1, "1", "AMOUNT", "0");
            Notes(address, V(order, "DeliveryInstructions"), 1);
            if (V(order, "DeliveryTelephone") != "")
            {
                Line("PLU", Store.Setting("PhonePLU"), "Telephone", 1, "1", "AMOUNT", "0");
                Line("PLU", Store.Setting("PhonePLU"), V(order, "DeliveryTelephone"), 1, "2", "AMOUNT", "0");
            }
        }
        if (V(order, "SpecialInstructions") != "")
        {
            Line("PLU", Store.Setting("AddressPLU"), Rule, 1, "1", "AMOUNT", "0");
            Notes(Store.Setting("CommentPLU"), V(order, "SpecialInstructions"), 1);
        }
        if (D(order, "DiscountAmt") > 0)
            Line("SUBTOTAL_DISCOUNT", "1", null, null, null, "AMOUNT", Money(D(order, "DiscountAmt")), count: false);
        var cc = V(order, "PaymentType") == "CC";
        Line("TENDER", Store.Setting(cc ? "CCPLU" : "CashPLU"), cc ? "CC" : "Cash", null, null, "AMOUNT", Money(D(order, "TotalAmt")));

        // Scheduled orders are wanted ServiceDelay minutes before the customer's due time.
        var when = V(order, "OrderTimeSelection") == "0"
            ? DateTime.Parse(V(order, "CreatedOnDateforRest") + " " + V(order, "CreatedOnTimeforRest"), CultureInfo.InvariantCulture)
            : DateTime.Parse(V(order, "DueOnDateforCust") + " " + V(order, "DueOnTimeforCust"), CultureInfo.InvariantCulture)
                .AddMinutes(-(double)D(order, "ServiceDelay"));
        return new XElement("REQUEST",
            new XElement("COMMAND", "SUBMIT_ORDER"),
            new XElement("LOGIN_CODE", "#$#EMPID#$#"),
            new XElement("ORDER_TYPE", Store.Setting(pickup ? "PickupPLU" : "DeliveryPLU")),
            new XElement("GUESTS", 1),
            new XElement("GUEST_INFO", V(order, "FName") + " " + V(order, "LName")),
            new XElement("CASH_TIP", Money(D(order, "TipAmt"))),
            new XElement("TRANS_AMT", Money(D(order, "TotalAmt"))),
            new XElement("REQUESTED_TIMESTAMP", when.ToString("yyyy-MM-dd HH:mm", CultureInfo.InvariantCulture)),
            new XElement("ITEM_COUNT", index),
            items);
    }
}
