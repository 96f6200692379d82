/*
 * Reads and saves weekly schedules for a RestId through the remote admin service. One read fetches
 * a value for each weekday from Monday to Sunday, plus a list of schedule entries whose fields
 * match table 2. Two separate saves write the weekday values and a single entry. Every method
 * follows the same pipeline: fill a request object with basic-auth admin credentials, serialize it
 * to JSON, Base64-wrap it in a PostReq and post it, then Base64-unwrap and deserialize the reply.
 * Callers get a DataSet whose first table always holds one Code/Message row, with "-1" for any
 * exception caught locally.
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
    public class RestSchedule
    {
        /// <summary>
        /// Returns three tables: status, one weekday row, and zero or more detail rows. The weekday
        /// row is always added, holding DBNull values unless the code was "0". Detail rows appear
        /// only on success, so an empty table 2 can mean either a failure or a schedule with no
        /// entries.
        /// </summary>
        public DataSet FillRestSchedule(string Username, string password, string RestId, string webURL)
        {
            DataSet DS = new DataSet();

            DataTable DTRes = new DataTable();
            DTRes.Columns.Add("Code");
            DTRes.Columns.Add("Message");
            DS.Tables.Add(DTRes);

            DataTable DTSch = new DataTable();
            DTSch.Columns.Add("MonSchedule");
            DTSch.Columns.Add("TueSchedule");
            DTSch.Columns.Add("WedSchedule");
            DTSch.Columns.Add("ThuSchedule");
            DTSch.Columns.Add("FriSchedule");
            DTSch.Columns.Add("SatSchedule");
            DTSch.Columns.Add("SunSchedule");
            DS.Tables.Add(DTSch);

            DataTable DTSchDetail = new DataTable();
            DTSchDetail.Columns.Add("RestScheduleId");
            DTSchDetail.Columns.Add("Name");
            DTSchDetail.Columns.Add("OT1");
            DTSchDetail.Columns.Add("CT1");
            DTSchDetail.Columns.Add("OT2");
            DTSchDetail.Columns.Add("CT2");
            DTSchDetail.Columns.Add("FirstDel");
            DTSchDetail.Columns.Add("LastDel");
            DTSchDetail.Columns.Add("FirstOrd");
            DTSchDetail.Columns.Add("LastOrd");
            DTSchDetail.Columns.Add("IsClosed");
            DTSchDetail.Columns.Add("Active");
            DS.Tables.Add(DTSchDetail);

            DataRow DR = DTRes.NewRow();
            DataRow drSch = DTSch.NewRow();
            try
            {
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

                // The read reuses the calendar request type; only RestId and the credentials are
                // assigned here.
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

                string response = Transform.PostXML(webURL + "paGetRestSchedule", postData, "text/json");

                GetResponse RawRes = JsonConvert.DeserializeObject<GetResponse>(response);

                response = Utils.GetDecodedMethod(RawRes.data);
                // Unlike the save methods, this reply is parsed as paRestScheduleRes, which
                // carries the weekday values and the detail list.
                paRestScheduleRes Res = JsonConvert.DeserializeObject<paRestScheduleRes>(response);

                DR["Code"] = Res.Code;
                DR["Message"] = Res.Message;
                if (Res.Code == "0")
                {
                    drSch["MonSchedule"] = Res.MonSchedule;
                    drSch["TueSchedule"] = Res.TueSchedule;
                    drSch["WedSchedule"] = Res.WedSchedule;
                    drSch["ThuSchedule"] = Res.ThuSchedule;
                    drSch["FriSchedule"] = Res.FriSchedule;
                    drSch["SatSchedule"] = Res.SatSchedule;
                    drSch["SunSchedule"] = Res.SunSchedule;
                     
                    // If the list is null, Count throws and the catch replaces the server's "0"
                    // with "-1". The weekday values already copied into drSch are still returned
                    // in table 1.
                    if (Res.RestScheduleDetail.Count > 0)
                    {
                        foreach (paRestScheduleDetail rs in Res.RestScheduleDetail)
                        {
                            // Adds one DataTable row per entry, in the order the server listed
                            // them; values are copied as-is with no parsing or validation.
                            DataRow drRS = DTSchDetail.NewRow();
                            drRS["RestScheduleId"] = rs.RestScheduleId;
                            drRS["Name"] = rs.Name;
                            drRS["OT1"] = rs.OT1;
                            drRS["CT1"] = rs.CT1;
                            drRS["OT2"] = rs.OT2;
                            drRS["CT2"] = rs.CT2;
                            drRS["FirstDel"] = rs.FirstDel;
                            drRS["LastDel"] = rs.LastDel;
                            drRS["FirstOrd"] = rs.FirstOrd;
                            drRS["LastOrd"] = rs.LastOrd;
                            drRS["IsClosed"] = rs.IsClosed;
                            drRS["Active"] = rs.Active;
                            DTSchDetail.Rows.Add(drRS);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                DR["Code"] = "-1";
                DR["Message"] = ex.Message;
            }

            // Only the status and weekday rows are added here; detail rows were attached to table
            // 2 inside the loop.
            DS.Tables[0].Rows.Add(DR);
            DS.Tables[1].Rows.Add(drSch);
            return DS;
        }

        /// <summary>
        /// Saves only the seven weekday values, not the detail entries, and each argument is copied
        /// unchanged into the matching RestScheduleReq field. The reply is parsed as
        /// paRestCalenderRes, of which only Code and Message are read.
        /// </summary>
        public DataSet SaveRestCalSchedule(string Username, string password, string RestId, string webURL, 
                string MonSchedule, string TueSchedule, string WedSchedule, string ThuSchedule, string FriSchedule,
                string SatSchedule, string SunSchedule)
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

                RestScheduleReq webReq = new RestScheduleReq();
                webReq.RestId = RestId;
                webReq.AdminUsername = Username;
                webReq.AdminPassword = password;
                webReq.AuthType = "basic";

                webReq.MonSchedule = MonSchedule;
                webReq.TueSchedule = TueSchedule;
                webReq.WedSchedule = WedSchedule;
                webReq.ThuSchedule = ThuSchedule;
                webReq.FriSchedule = FriSchedule;
                webReq.SatSchedule = SatSchedule;
                webReq.SunSchedule = SunSchedule;
  
                PostReq Req = new PostReq();
                Req.postdata = Utils.GetEncodedMethod(JsonConvert.SerializeObject(webReq,
                                                     new IsoDateTimeConverter()));

                string postData = JsonConvert.SerializeObject(Req,
                                          new IsoDateTimeConverter());

                // Posted to paSetRestCalSchedule, a different endpoint from the single-entry save
                // below.
                string response = Transform.PostXML(webURL + "paSetRestCalSchedule", postData, "text/json");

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

        /// <summary>
        /// Saves one schedule entry identified by RestScheduleId. All twelve entry fields are
        /// passed through as strings with no conversion or checks here.
        /// </summary>
        public DataSet SaveRestSchedule(string Username, string password, string RestId, string webURL,
            string RestScheduleId, string Name, string OT1, string CT1, string OT2, string CT2, string FirstDel,
            string LastDel, string FirstOrd, string LastOrd, string IsClosed, string Active)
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

                // The detail request carries the same credential fields as the other requests plus
                // the entry's columns. These match table 2 of FillRestSchedule one-to-one, so a
                // row read there can be fed back field by field.
                RestScheduleDetailReq webReq = new RestScheduleDetailReq();
                webReq.RestId = RestId;
                webReq.AdminUsername = Username;
                webReq.AdminPassword = password;
                webReq.AuthType = "basic";

                webReq.RestScheduleId = RestScheduleId;
                webReq.Name = Name;
                webReq.OT1 = OT1;
                webReq.CT1 = CT1;
                webReq.OT2 = OT2;
                webReq.CT2 = CT2;
                webReq.FirstDel = FirstDel;
                webReq.LastDel = LastDel;
                webReq.FirstOrd = FirstOrd;
                webReq.LastOrd = LastOrd;
                webReq.IsClosed = IsClosed;
                webReq.Active = Active;

                PostReq Req = new PostReq();
                Req.postdata = Utils.GetEncodedMethod(JsonConvert.SerializeObject(webReq,
                                                     new IsoDateTimeConverter()));

                string postData = JsonConvert.SerializeObject(Req,
                                          new IsoDateTimeConverter());

                string response = Transform.PostXML(webURL + "paSetRestSchedule", postData, "text/json");

                GetResponse RawRes = JsonConvert.DeserializeObject<GetResponse>(response);

                response = Utils.GetDecodedMethod(RawRes.data);
                // Only Code and Message are used, so parsing into paRestCalenderRes is enough
                // here.
                paRestCalenderRes Res = JsonConvert.DeserializeObject<paRestCalenderRes>(response);

                DR["Code"] = Res.Code;
                DR["Message"] = Res.Message;

            }
            catch (Exception ex)
            {
                // A failure leaves table 0 with code "-1" and the exception text. Because the
                // exception may come after the post, callers cannot tell from the code alone
                // whether the entry was stored.
                DR["Code"] = "-1";
                DR["Message"] = ex.Message;
            }

            DS.Tables[0].Rows.Add(DR);
            return DS;
        }    
    }
}
