/*
 * Reads and writes the three yearly calendar masks for a RestId through the remote admin service.
 * Both methods build a RestCalenderReq with basic-auth admin credentials, Base64-wrap its JSON in
 * a PostReq, post it and unwrap the reply the same way. Results come back as a DataSet whose first
 * table holds one Code/Message row, and the read also returns a second table with the masks.
 * Network, decoding and parsing failures are caught and reported as code "-1".
 */
using System;
using System.Data;
using System.Net;
using WelmeLia;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using RestAdminModel;

namespace RestAdminBL
{
    public class RestCalendar
    {

        /// <summary>
        /// Table 1 always gets exactly one row, added after the try/catch. Its mask columns stay
        /// DBNull unless the server answered code "0", so callers must check Code in table 0 before
        /// reading them.
        /// </summary>
        public DataSet FillRestCalendar(string Username, string password, string RestId, string webURL)
        {
            DataSet DS = new DataSet();

            DataTable DTRes = new DataTable();
            DTRes.Columns.Add("Code");
            DTRes.Columns.Add("Message");
            DS.Tables.Add(DTRes);

            DataTable DTCalendar = new DataTable();
            DTCalendar.Columns.Add("PrevYearMask");
            DTCalendar.Columns.Add("ThisYearMask");
            DTCalendar.Columns.Add("NextYearMask");
            DS.Tables.Add(DTCalendar);


            // Rows are created up front and attached only at the end, so each table receives its
            // row exactly once whether the call succeeded or threw.
            DataRow DR = DTRes.NewRow();
            DataRow drCal = DTCalendar.NewRow();
            try
            {
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

                RestCalenderReq webReq = new RestCalenderReq();
                webReq.RestId = RestId;
                webReq.AdminUsername = Username;
                webReq.AdminPassword = password;
                webReq.AuthType = "basic";

                PostReq Req = new PostReq();
                Req.postdata = Utils.GetEncodedMethod(JsonConvert.SerializeObject(webReq,
                                                     new IsoDateTimeConverter()));

                string postData = JsonConvert.SerializeObject(Req,
                                          new IsoDateTimeConverter());

                string response = Transform.PostXML(webURL + "paGetRestCalender", postData, "text/json");

                // The reply is itself a JSON envelope whose data field carries the Base64 text of
                // the real response JSON.
                GetResponse RawRes = JsonConvert.DeserializeObject<GetResponse>(response);

                response = Utils.GetDecodedMethod(RawRes.data);
                paRestCalenderRes Res = JsonConvert.DeserializeObject<paRestCalenderRes>(response);

                DR["Code"] = Res.Code;
                DR["Message"] = Res.Message;
                // Only "0" counts as success; any other server code is passed through in Code and
                // Message with the masks left empty.
                if (Res.Code == "0")
                {
                    drCal["PrevYearMask"] = Res.PrevYearMask;
                    drCal["ThisYearMask"] = Res.ThisYearMask;
                    drCal["NextYearMask"] = Res.NextYearMask;
                }
            }
            catch (Exception ex)
            {
                DR["Code"] = "-1";
                DR["Message"] = ex.Message;
            }

            DS.Tables[0].Rows.Add(DR);
            DS.Tables[1].Rows.Add(drCal);
            return DS;
        }


        /// <summary>
        /// All three masks are sent together in one call. The reply is read only for Code and
        /// Message, and the result DataSet has just the status table.
        /// </summary>
        public DataSet SaveRestCalendar(string Username, string password, string RestId, string webURL, string ThisYearMask, string PrevYearMask, string NextYearMask)
        {
            DataSet DS = new DataSet();

            DataTable DTRes = new DataTable();
            DTRes.Columns.Add("Code");
            DTRes.Columns.Add("Message");
            DS.Tables.Add(DTRes);

           
            DataRow DR = DTRes.NewRow();
          
            try
            {
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

                RestCalenderReq webReq = new RestCalenderReq();
                webReq.RestId = RestId;
                webReq.AdminUsername = Username;
                webReq.AdminPassword = password;
                webReq.AuthType = "basic";
                webReq.ThisYearMask = ThisYearMask;
                webReq.PrevYearMask = PrevYearMask;
                webReq.NextYearMask = NextYearMask;

                PostReq Req = new PostReq();
                Req.postdata = Utils.GetEncodedMethod(JsonConvert.SerializeObject(webReq,
                                                     new IsoDateTimeConverter()));

                string postData = JsonConvert.SerializeObject(Req,
                                          new IsoDateTimeConverter());

                // Uses the same request type as the read, now with the mask fields filled, posted
                // to the set endpoint.
                string response = Transform.PostXML(webURL + "paSetRestCalender", postData, "text/json");

                GetResponse RawRes = JsonConvert.DeserializeObject<GetResponse>(response);

                response = Utils.GetDecodedMethod(RawRes.data);
                paRestCalenderRes Res = JsonConvert.DeserializeObject<paRestCalenderRes>(response);

                DR["Code"] = Res.Code;
                DR["Message"] = Res.Message;
              
            }
            catch (Exception ex)
            {
                DR["Code"] = "-1";
                DR["Message"] = ex.Message;
            }

            DS.Tables[0].Rows.Add(DR);
            return DS;
        }
    }
}
