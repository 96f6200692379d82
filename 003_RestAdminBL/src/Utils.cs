using System;
using System.Text;
using System.Data;
using System.Data.SqlClient;

namespace RestAdminBL
{
    /// <summary>
    /// Base64 over UTF-8, the envelope for every request and response payload.
    /// </summary>
    public class Utils
    {
        public static string GetDecodedMethod(String xEncodedString)
        {
            // Throws FormatException on invalid Base64 and ArgumentNullException on null.
            byte[] data = Convert.FromBase64String(xEncodedString);
            string decodedString = Encoding.UTF8.GetString(data);
            return decodedString;
        }

        public static string GetEncodedMethod(String xObj)
        {
            // Example: "ab" gives bytes 61 62 and returns "YWI=".
            byte[] data = System.Text.Encoding.UTF8.GetBytes(xObj);
            string returnValue = System.Convert.ToBase64String(data);
            return returnValue;
        }
    }
}
