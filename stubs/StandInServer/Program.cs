// Stand-in server for the servers the EvdeRix client calls (printer server, order server, XSD/XSL
// files, upgrade download), on 127.0.0.1 only. Port: first argument, else STANDIN_PORT, else 18080.
// State: STANDIN_DATA (default /tmp/standin). Requests in absolute form (through http_proxy) are
// routed by their path like direct ones.
using System.Net;
using Microsoft.Extensions.FileProviders;

Store.Port = int.TryParse(args.FirstOrDefault() ?? Environment.GetEnvironmentVariable("STANDIN_PORT"), out var port) ? port : 18080;
Store.Dir = Environment.GetEnvironmentVariable("STANDIN_DATA") is { Length: > 0 } dir ? dir : "/tmp/standin";
Directory.CreateDirectory(Path.Combine(Store.Dir, "queue"));

var builder = WebApplication.CreateBuilder();
builder.Logging.SetMinimumLevel(LogLevel.Warning);
builder.WebHost.ConfigureKestrel(k => k.Listen(IPAddress.Loopback, Store.Port));
var app = builder.Build();

// /xsd/*.xsd and /xsl/*.xsl
app.UseStaticFiles(new StaticFileOptions { FileProvider = new PhysicalFileProvider(Path.Combine(AppContext.BaseDirectory, "static")) });
PrinterServer.Map(app);
OrderServer.Map(app);
PdfConverter.Map(app);
PosCatcher.Map(app);
AdminService.Map(app);
PosMenuService.Map(app);

Console.WriteLine($"StandInServer listening on http://127.0.0.1:{Store.Port}/, data in {Store.Dir}");
app.Run();
