// Stand-in for OnlineOrderProcessing.Menus of the POS link library (another product's): builds the
// menu XML from the stand-in POS database.
using System;
using System.Data;
using System.IO;

namespace OnlineOrderProcessing
{
    public class Menus
    {
        /// <summary>
        /// Writes the active menu groups and items, headed by the version, as
        /// Menu_XML_File\Current_Menu_XML\Menu_{version}.xml under PosLink.DataFolder and merges
        /// them into ds. Returns "" on success, else the reason (also logged).
        /// </summary>
        public string CreateMenuXMLForMET(DataSet ds, string menuVersion, string clientMachineId, string userId, string password)
        {
            try
            {
                var db = PosLink.LoadDatabase();
                var menu = new DataSet("Menu");
                var info = menu.Tables.Add("MenuInfo");
                info.Columns.Add("MenuXmlVersion");
                info.Columns.Add("ClientMachineId");
                info.Columns.Add("CreatedOn");
                info.Rows.Add(menuVersion, clientMachineId, DateTime.Now.ToString("s"));
                menu.Tables.Add(Active(db.Tables["MenuGroups"], "MenuGroupInActive"));
                menu.Tables.Add(Active(db.Tables["MenuItems"], "MenuItemInActive"));

                string folder = Path.Combine(PosLink.DataFolder, "Menu_XML_File", "Current_Menu_XML");
                Directory.CreateDirectory(folder);
                menu.WriteXml(Path.Combine(folder, "Menu_" + menuVersion + ".xml"));
                ds.Merge(menu);
                return "";
            }
            catch (Exception ex)
            {
                new CommonFunctions().WriteLog(ex);
                return ex.Message;
            }
        }

        private static DataTable Active(DataTable table, string inActiveColumn)
        {
            var copy = table.Clone();
            foreach (DataRow row in table.Select(inActiveColumn + " = False")) copy.ImportRow(row);
            copy.Columns.Remove(inActiveColumn);
            return copy;
        }
    }
}
