// Stand-in for Windows WMI: builds the Win32_Printer and Win32_PrintJob rows from this machine's
// CUPS, asking the scheduler (ipp://localhost/) through ipptool, the CUPS command-line IPP client.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;

namespace System.Management
{
    /// <summary>
    /// Builds Win32_Printer and Win32_PrintJob rows for the Management.cs searcher by running
    /// ipptool tests against the local CUPS scheduler. It turns the CSV output into name-to-value
    /// dictionaries and maps each CUPS state and state reason to the nearest WMI code. A failed
    /// ipptool run gives InvalidOperationException rather than the ManagementException that WMI
    /// raises.
    /// </summary>
    internal static class Cups
    {
        const string PrintersTest = @"{
OPERATION CUPS-Get-Printers
GROUP operation-attributes-tag
ATTR charset attributes-charset utf-8
ATTR language attributes-natural-language en
ATTR name requesting-user-name $user
ATTR keyword requested-attributes printer-name,printer-type,printer-state,printer-state-reasons,printer-is-accepting-jobs,device-uri,printer-make-and-model
STATUS successful-ok
STATUS client-error-not-found
DISPLAY printer-name
DISPLAY printer-type
DISPLAY printer-state
DISPLAY printer-state-reasons
DISPLAY printer-is-accepting-jobs
DISPLAY device-uri
DISPLAY printer-make-and-model
}";

        const string JobsTest = @"{
OPERATION Get-Jobs
GROUP operation-attributes-tag
ATTR charset attributes-charset utf-8
ATTR language attributes-natural-language en
ATTR uri printer-uri $uri
ATTR name requesting-user-name $user
ATTR keyword requested-attributes job-id,job-name,job-printer-uri,job-originating-user-name
STATUS successful-ok
STATUS client-error-not-found
DISPLAY job-id
DISPLAY job-name
DISPLAY job-printer-uri
DISPLAY job-originating-user-name
}";

        const int CupsPrinterDefault = 0x20000;

        /// <summary>
        /// CUPS printer-state-reasons (suffix -error/-warning/-report dropped) and the WMI
        /// DetectedErrorState / ExtendedDetectedErrorState codes they stand for.
        /// </summary>
        static readonly Dictionary<string, ushort[]> ErrorStates = new Dictionary<string, ushort[]>
        {
            { "media-low", new ushort[] { 3, 3 } },
            { "media-empty", new ushort[] { 4, 4 } },
            { "media-needed", new ushort[] { 4, 4 } },
            { "toner-low", new ushort[] { 5, 5 } },
            { "marker-supply-low", new ushort[] { 5, 5 } },
            { "toner-empty", new ushort[] { 6, 6 } },
            { "marker-supply-empty", new ushort[] { 6, 6 } },
            { "door-open", new ushort[] { 7, 7 } },
            { "cover-open", new ushort[] { 7, 7 } },
            { "media-jam", new ushort[] { 8, 8 } },
            { "offline", new ushort[] { 9, 1 } },
            { "output-area-full", new ushort[] { 11, 10 } },
            { "cups-missing-filter", new ushort[] { 1, 12 } },
        };

        /// <summary>
        /// Each printer row holds only the properties set below, unlike the Win32_Printer class,
        /// which has many more. So SELECT * returns just these, and a query naming any other
        /// Win32_Printer property fails.
        /// </summary>
        public static List<Dictionary<string, object>> Printers()
        {
            List<Dictionary<string, object>> rows = new List<Dictionary<string, object>>();
            foreach (Dictionary<string, string> p in Ask(PrintersTest, "ipp://localhost/"))
            {
                string state = p["printer-state"];
                List<string> reasons = p["printer-state-reasons"].Split(',')
                    .Select(r => r.Replace("-error", "").Replace("-warning", "").Replace("-report", ""))
                    .Where(r => r != "none").ToList();
                string known = reasons.FirstOrDefault(r => ErrorStates.ContainsKey(r));
                ushort noError = (ushort)(reasons.Count == 0 ? 2 : 1);
                bool offline = reasons.Contains("offline");
                string uri = p["device-uri"];

                Dictionary<string, object> row = new Dictionary<string, object>();
                row["Caption"] = p["printer-name"];
                row["Default"] = (int.Parse(p["printer-type"]) & CupsPrinterDefault) != 0;
                // A stopped CUPS queue is a paused Windows printer (PRINTER_STATUS_PAUSED = 1);
                // one sending a job is printing (PRINTER_STATUS_PRINTING = 1024).
                row["PrinterState"] = (uint)(state == "stopped" ? 1 : state == "processing" ? 1024 : 0);
                row["DetectedErrorState"] = known == null ? noError : ErrorStates[known][0];
                row["DeviceID"] = p["printer-name"];
                row["DriverName"] = p["printer-make-and-model"];
                row["ExtendedDetectedErrorState"] = known == null ? noError : ErrorStates[known][1];
                // 3 idle, 4 printing, 7 offline, 8 paused.
                row["ExtendedPrinterStatus"] = (ushort)(offline ? 7 : state == "stopped" ? 8 : state == "processing" ? 4 : 3);
                row["Name"] = p["printer-name"];
                row["Network"] = new[] { "ipp", "ipps", "http", "https", "socket", "lpd", "smb", "dnssd" }
                    .Contains(uri.Split(':')[0]);
                row["PortName"] = uri;
                // 1 other (paused), 3 idle, 4 printing, 7 offline.
                row["PrinterStatus"] = (ushort)(offline ? 7 : state == "stopped" ? 1 : state == "processing" ? 4 : 3);
                row["Status"] = known == null ? "OK" : "Degraded";
                // A queue that refuses jobs stands for a printer set to work offline.
                row["WorkOffline"] = p["printer-is-accepting-jobs"] != "true";
                rows.Add(row);
            }
            return rows;
        }

        /// <summary>Jobs not yet completed, as the Windows spooler lists them.</summary>
        public static List<Dictionary<string, object>> Jobs()
        {
            // Job rows carry only Document, JobId, Name and Owner, far fewer than the
            // Win32_PrintJob class has.
            List<Dictionary<string, object>> rows = new List<Dictionary<string, object>>();
            foreach (Dictionary<string, string> j in Ask(JobsTest, "ipp://localhost/"))
            {
                string printer = j["job-printer-uri"].Substring(j["job-printer-uri"].LastIndexOf('/') + 1);
                Dictionary<string, object> row = new Dictionary<string, object>();
                row["Document"] = j["job-name"];
                row["JobId"] = uint.Parse(j["job-id"]);
                row["Name"] = printer + ", " + j["job-id"];
                row["Owner"] = j["job-originating-user-name"];
                rows.Add(row);
            }
            return rows;
        }

        /// <summary>Runs one ipptool test and reads its CSV output: a header line, then one line per object.</summary>
        private static List<Dictionary<string, string>> Ask(string test, string uri)
        {
            string file = Path.GetTempFileName();
            try
            {
                File.WriteAllText(file, test);
                ProcessStartInfo psi = new ProcessStartInfo("ipptool", "-c " + uri + " \"" + file + "\"");
                psi.UseShellExecute = false;
                psi.RedirectStandardOutput = true;
                psi.RedirectStandardError = true;
                psi.StandardOutputEncoding = Encoding.UTF8;
                using (Process p = Process.Start(psi))
                {
                    string output = p.StandardOutput.ReadToEnd();
                    string error = p.StandardError.ReadToEnd();
                    p.WaitForExit();
                    if (p.ExitCode != 0)
                        throw new InvalidOperationException("Generic failure: ipptool: " + error + output);

                    List<Dictionary<string, string>> rows = new List<Dictionary<string, string>>();
                    string[] lines = output.Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries);
                    if (lines.Length == 0)
                        return rows;
                    List<string> header = Fields(lines[0]);
                    foreach (string line in lines.Skip(1))
                    {
                        List<string> values = Fields(line);
                        Dictionary<string, string> row = new Dictionary<string, string>();
                        for (int i = 0; i < header.Count; i++)
                            row[header[i]] = i < values.Count ? values[i] : "";
                        rows.Add(row);
                    }
                    return rows;
                }
            }
            finally
            {
                File.Delete(file);
            }
        }

        /// <summary>
        /// Splits an ipptool CSV line. A quoted field carries its value backslash-escaped twice
        /// (once as an IPP string, once for CSV).
        /// </summary>
        private static List<string> Fields(string line)
        {
            List<string> fields = new List<string>();
            int i = 0;
            while (i <= line.Length)
            {
                if (i < line.Length && line[i] == '"')
                {
                    StringBuilder sb = new StringBuilder();
                    for (i++; i < line.Length && line[i] != '"'; i++)
                    {
                        if (line[i] == '\\' && i + 1 < line.Length)
                            i++;
                        sb.Append(line[i]);
                    }
                    fields.Add(Unescape(sb.ToString()));
                    i += 2;
                }
                else
                {
                    int comma = line.IndexOf(',', i);
                    if (comma < 0)
                        comma = line.Length;
                    fields.Add(line.Substring(i, comma - i));
                    i = comma + 1;
                }
            }
            return fields;
        }

        private static string Unescape(string s)
        {
            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < s.Length; i++)
            {
                if (s[i] == '\\' && i + 1 < s.Length)
                    i++;
                sb.Append(s[i]);
            }
            return sb.ToString();
        }
    }
}
