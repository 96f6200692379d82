// Stand-in printer server: the client's ConfigSettings.xml and the upgrade package download.
using System.IO.Compression;
using System.Text.RegularExpressions;

static class PrinterServer
{
    public static void Map(WebApplication app)
    {
        app.MapMethods("/xml/NCC/{version}/ConfigSettings.xml", new[] { "GET", "POST" }, (string version) =>
        {
            Store.Log($"ConfigSettings\tVersion={version}");
            return Results.Text(Store.Read("ConfigSettings.xml"), "text/xml");
        });

        // prap<version>.zip holding prap<version>.msi, built on request.
        app.MapGet("/download/{file}", (string file) =>
        {
            var m = Regex.Match(file, @"^prap([0-9.]+)\.zip$");
            if (!m.Success) return Results.NotFound();
            var version = m.Groups[1].Value;
            var zipBytes = new MemoryStream();
            using (var zip = new ZipArchive(zipBytes, ZipArchiveMode.Create, true))
            using (var w = new StreamWriter(zip.CreateEntry($"prap{version}.msi").Open()))
                w.Write($"Stand-in installer package, version {version}.\n");
            Store.Log($"Download\tFile={file}");
            return Results.File(zipBytes.ToArray(), "application/zip", file);
        });
    }
}
