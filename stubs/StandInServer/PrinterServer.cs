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

        // prap<version>.zip holding prap<version>.msi, built on request. The Windows installer is a host
        // program, so the package is a stand-in: an executable script (mode 755 in the zip) that notes
        // its run and arguments in installed.log beside itself and exits 0.
        app.MapGet("/download/{file}", (string file) =>
        {
            var m = Regex.Match(file, @"^prap([0-9.]+)\.zip$");
            if (!m.Success) return Results.NotFound();
            var version = m.Groups[1].Value;
            var zipBytes = new MemoryStream();
            using (var zip = new ZipArchive(zipBytes, ZipArchiveMode.Create, true))
            {
                var entry = zip.CreateEntry($"prap{version}.msi");
                entry.ExternalAttributes = Convert.ToInt32("100755", 8) << 16;
                using var w = new StreamWriter(entry.Open());
                w.Write($"#!/bin/sh\n# Stand-in installer package, version {version}.\n"
                    + "echo \"$0 $*\" >> \"$(dirname \"$0\")/installed.log\"\n");
            }
            Store.Log($"Download\tFile={file}");
            return Results.File(zipBytes.ToArray(), "application/zip", file);
        });
    }
}
