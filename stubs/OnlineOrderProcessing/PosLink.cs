// Part of the stand-in for the OnlineOrderProcessing POS link library (another product's, not to be had):
// where the stand-in finds the host program's files, and the stand-in POS database (PosDatabase.xml).
using System;
using System.Data;
using System.IO;

namespace OnlineOrderProcessing
{
    public static class PosLink
    {
        /// <summary>The host's data folder, found as the host finds it: alroNex under the local application data.</summary>
        private static string HostFolder => Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "alroNex");

        /// <summary>The POS data folder: Menu_XML_File, Mapping_XML_File, Log and the working POS database go under it.</summary>
        public static string DataFolder => Path.Combine(HostFolder, "POSDATA");

        /// <summary>The POS settings file the settings screen saves (values encrypted).</summary>
        public static string ConfigFile => Path.Combine(HostFolder, "CONFIG", "POSConfigSettings.xml");

        /// <summary>Set by the host: decrypts the settings file's values in place; unset, they are read as stored.</summary>
        public static Action<DataSet> DecryptTable { get; set; }

        /// <summary>The stand-in POS database as shipped beside the program; changes go to a copy in DataFolder.</summary>
        private static string ShippedDatabase => Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PosDatabase.xml");
        private static string WorkingDatabase => Path.Combine(DataFolder, "PosDatabase.xml");

        internal static DataSet LoadDatabase()
        {
            var db = new DataSet();
            db.ReadXml(File.Exists(WorkingDatabase) ? WorkingDatabase : ShippedDatabase, XmlReadMode.ReadSchema);
            return db;
        }

        internal static void SaveDatabase(DataSet db)
        {
            Directory.CreateDirectory(DataFolder);
            db.WriteXml(WorkingDatabase, XmlWriteMode.WriteSchema);
        }
    }
}
