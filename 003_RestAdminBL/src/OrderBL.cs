/*
 * Asks the remote admin service to cancel one order and reports the outcome as a DataSet. The
 * request is serialized to JSON, Base64-wrapped inside a PostReq envelope and posted. The reply
 * envelope is unwrapped the same way in reverse. The outcome always comes back as a single
 * Code/Message row, not as a thrown exception.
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
    public class OrderBL
    {
        public DataSet CancelOrder(string Username, string password, string RestId, string webURL, string OrderId)
        {
            DataSet DS = new DataSet();

            DataTable DTRes = new DataTable();
            DTRes.Columns.Add("Code");
            DTRes.Columns.Add("Message");
            DS.Tables.Add(DTRes);

            DataRow DR = DTRes.NewRow();

            try
            {
                // Assigns the process-wide protocol setting before sending, replacing any value
                // set elsewhere.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

                CancelOrderReq webReq = new CancelOrderReq();
                webReq.RestId = RestId;
                webReq.AdminUsername = Username;
                webReq.AdminPassword = password;
                webReq.AuthType = "basic";

                webReq.OrderId = OrderId;

                PostReq Req = new PostReq();
                Req.postdata = Utils.GetEncodedMethod(JsonConvert.SerializeObject(webReq,
                                                     new IsoDateTimeConverter()));

                string postData = JsonConvert.SerializeObject(Req,
                                          new IsoDateTimeConverter());

                // The endpoint name is appended directly, so webURL must already end with its
                // separator: "api/" gives "api/paCancelOrder".
                string response = Transform.PostXML(webURL + "paCancelOrder", postData, "text/json");

                GetResponse RawRes = JsonConvert.DeserializeObject<GetResponse>(response);

                response = Utils.GetDecodedMethod(RawRes.data);
                paRestCalenderRes Res = JsonConvert.DeserializeObject<paRestCalenderRes>(response);

                DR["Code"] = Res.Code;
                DR["Message"] = Res.Message;
            }
            catch (Exception ex)
            {
                // "-1" marks a local failure, such as a network error, a non-Base64 data field or
                // an empty reply, and keeps it apart from codes the server returns.
                DR["Code"] = "-1";
                DR["Message"] = ex.Message;
            }

            DS.Tables[0].Rows.Add(DR);
            return DS;
        }
    }
}
