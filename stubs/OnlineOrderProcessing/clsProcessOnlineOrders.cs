// Stand-in for OnlineOrderProcessing.clsProcessOnlineOrders of the POS link library (another product's):
// reads the POS settings the host saved.
using System;
using System.Data;
using System.IO;

namespace OnlineOrderProcessing
{
    public class clsProcessOnlineOrders
    {
        /// <summary>The saved POS settings (PosLink.ConfigFile), decrypted; error is set when they can't be read.</summary>
        public DataSet dsOnlineConfig(ref string error)
        {
            var ds = new DataSet();
            try
            {
                if (!File.Exists(PosLink.ConfigFile))
                {
                    error = "POS settings not found: " + PosLink.ConfigFile;
                    return ds;
                }
                ds.ReadXml(PosLink.ConfigFile);
                PosLink.DecryptTable?.Invoke(ds);
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }
            return ds;
        }
    }
}
