// Stand-in for the PDF converter web service (/ConverterService.asmx, SOAP 1.1 document/literal)
// that the client's XMLtoPDFConvert.ConverterService calls to archive each order: turns the posted
// HTML into a PDF of its text (tags stripped, one line per block, Courier 10 pt) and answers the
// bytes in base64. GeneratePDF makes letter pages with half-inch margins. GeneratePDFWithSize takes
// the page size and margins in points (a size of 0 keeps letter); a staticHeight of -1 makes one
// page as tall as the text, any other value breaks pages at the page height.
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;
using System.Xml.Linq;

static class PdfConverter
{
    static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
    static readonly XNamespace Tns = "http://tempuri.org/";
    const int FontSize = 10, Leading = 12;

    public static void Map(WebApplication app) => app.MapPost("/ConverterService.asmx", Convert);

    static async Task<IResult> Convert(HttpRequest request)
    {
        var body = await new StreamReader(request.Body).ReadToEndAsync();
        var action = request.Headers["SOAPAction"].ToString().Trim('"');
        var name = action.Substring(action.LastIndexOf('/') + 1);
        XElement call;
        try { call = XDocument.Parse(body).Root.Element(Soap + "Body")?.Element(Tns + name); }
        catch (XmlException) { call = null; }
        if (call == null || (name != "GeneratePDF" && name != "GeneratePDFWithSize"))
        {
            Store.Log($"ConverterService\tSOAPAction={action}\tResult=Fault");
            return Results.Text(Envelope(new XElement(Soap + "Fault", new XElement("faultcode", "soap:Client"),
                new XElement("faultstring", $"No {name} call in the request for SOAPAction {action}."))), "text/xml; charset=utf-8", statusCode: 500);
        }
        int Arg(string arg) => (int?)call.Element(Tns + arg) ?? 0;
        var lines = TextLines((string)call.Element(Tns + "html") ?? "");
        var pdf = name == "GeneratePDF" ? Pdf(lines, 612, 792, 36, 36, 36, 36, 0)
            : Pdf(lines, Arg("width"), Arg("height"), Arg("top"), Arg("right"), Arg("bottom"), Arg("left"), Arg("staticHeight"));
        Store.Log($"{name}\tLines={lines.Count}\tResult={pdf.Length} bytes");
        var result = new XElement(Tns + name + "Response", new XElement(Tns + name + "Result", System.Convert.ToBase64String(pdf)));
        return Results.Text(Envelope(result), "text/xml; charset=utf-8");
    }

    static string Envelope(XElement content) =>
        "<?xml version=\"1.0\" encoding=\"utf-8\"?>" + new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap),
            new XElement(Soap + "Body", content)).ToString(SaveOptions.DisableFormatting);

    /// <summary>The page's text: head, styles and scripts dropped, blocks and rows on lines of their own, cells apart.</summary>
    static List<string> TextLines(string html)
    {
        var text = Regex.Replace(html, @"<(head|style|script)\b.*?</\1\s*>|<!--.*?-->", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
        text = Regex.Replace(text, @"\s+", " ");
        text = Regex.Replace(text, @"<(br|p|div|tr|h[1-6]|li|table|hr)\b[^>]*>|</(p|div|tr|h[1-6]|li|table)\s*>", "\n", RegexOptions.IgnoreCase);
        text = Regex.Replace(text, @"</t[dh]\s*>", "\t", RegexOptions.IgnoreCase);
        text = WebUtility.HtmlDecode(Regex.Replace(text, @"<[^>]*>", ""));
        return text.Split('\n').Select(l => Regex.Replace(l.Trim().Replace("\u00a0", " "), @"\s*\t\s*", "   ").Trim()).Where(l => l.Length > 0).ToList();
    }

    /// <summary>A PDF with the lines in Courier (WinAnsi), wrapped to the page width.</summary>
    static byte[] Pdf(List<string> lines, int width, int height, int top, int right, int bottom, int left, int staticHeight)
    {
        if (width <= 0) width = 612;
        if (height <= 0) height = 792;
        var perLine = Math.Max(1, (width - left - right) * 10 / (6 * FontSize));
        var wrapped = lines.SelectMany(l => Enumerable.Range(0, (l.Length + perLine - 1) / perLine)
            .Select(i => l.Substring(i * perLine, Math.Min(perLine, l.Length - i * perLine)))).ToList();
        if (staticHeight == -1) height = Math.Max(wrapped.Count, 1) * Leading + top + bottom;
        var perPage = Math.Max(1, (height - top - bottom) / Leading);
        var pages = Enumerable.Range(0, Math.Max(1, (wrapped.Count + perPage - 1) / perPage))
            .Select(p => wrapped.Skip(p * perPage).Take(perPage)).ToList();

        var objects = new List<string>
        {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [" + string.Join(" ", pages.Select((_, i) => $"{4 + 2 * i} 0 R")) + $"] /Count {pages.Count} >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>",
        };
        for (var i = 0; i < pages.Count; i++)
        {
            var content = $"BT /F1 {FontSize} Tf {Leading} TL {left} {height - top - FontSize} Td\n"
                + string.Concat(pages[i].Select(l => "(" + Regex.Replace(l, @"[\\()]", @"\$0") + ") Tj T*\n")) + "ET";
            objects.Add($"<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {width} {height}] /Resources << /Font << /F1 3 0 R >> >> /Contents {5 + 2 * i} 0 R >>");
            objects.Add($"<< /Length {Encoding.Latin1.GetByteCount(content)} >>\nstream\n{content}\nendstream");
        }

        var pdf = new StringBuilder("%PDF-1.4\n");
        var offsets = new List<int>();
        for (var i = 0; i < objects.Count; i++)
        {
            offsets.Add(Encoding.Latin1.GetByteCount(pdf.ToString()));
            pdf.Append($"{i + 1} 0 obj\n{objects[i]}\nendobj\n");
        }
        var xref = Encoding.Latin1.GetByteCount(pdf.ToString());
        pdf.Append($"xref\n0 {objects.Count + 1}\n0000000000 65535 f \n" + string.Concat(offsets.Select(o => $"{o:D10} 00000 n \n")));
        pdf.Append($"trailer\n<< /Size {objects.Count + 1} /Root 1 0 R >>\nstartxref\n{xref}\n%%EOF\n");
        // Characters outside Latin-1 become '?'.
        return Encoding.Latin1.GetBytes(pdf.ToString());
    }
}
