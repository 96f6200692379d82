// Stand-in for OnlineOrderProcessing.MappingXML of the POS link library (another product's):
// fetches the online-to-POS mapping file.
using System.IO;
using System.Net;
using System.Text;
using System.Xml;

namespace OnlineOrderProcessing
{
    public class MappingXML
    {
        /// <summary>
        /// Downloads the mapping file (HTTP GET) into Mapping_XML_File\MappingXML.xml under
        /// PosLink.DataFolder. Returns "" when stored, "NOCHANGE" when it equals the stored one,
        /// else the reason it failed.
        /// </summary>
        public string GetMappingXML(string url)
        {
            try
            {
                string xml;
                using (var client = new WebClient { Encoding = Encoding.UTF8 })
                    xml = client.DownloadString(url);
                new XmlDocument { XmlResolver = null }.LoadXml(xml);

                string folder = Path.Combine(PosLink.DataFolder, "Mapping_XML_File");
                string file = Path.Combine(folder, "MappingXML.xml");
                if (File.Exists(file) && File.ReadAllText(file) == xml) return "NOCHANGE";
                Directory.CreateDirectory(folder);
                File.WriteAllText(file, xml);
                return "";
            }
            catch (WebException ex) { return ex.Message; }
            catch (XmlException ex) { return "The mapping file is not XML: " + ex.Message; }
            catch (IOException ex) { return ex.Message; }
        }
    }
}
