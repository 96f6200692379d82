/*
 * Converts text to and from the Base64 form of its UTF-8 bytes, the wrapping used for request
 * payloads and reply data fields.
 */
using System;
using System.Text;

namespace RestAdminBL
{
    public class Utils
    {
        public static string GetDecodedMethod(String xEncodedString)
        {
            return Encoding.UTF8.GetString(Convert.FromBase64String(xEncodedString));
        }

        public static string GetEncodedMethod(String xObj)
        {
            return Convert.ToBase64String(Encoding.UTF8.GetBytes(xObj));
        }
    }
}
