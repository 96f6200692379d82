/*
 * Holds plain data shapes for admin calls. Each request type derives from CommonReq, so it carries
 * RestId, admin credentials and AuthType alongside its own fields. The two response types derive
 * from CommonClass, so they carry Message, Code and TokenizationId. The System.Collections.Generic
 * import serves only the schedule detail list.
 */
using System.Collections.Generic;

namespace RestAdminModel
{
    /// <summary>
    /// Status fields inherited by paRestCalenderRes and paRestScheduleRes.
    /// </summary>
    public class CommonClass
    {
        public string Message { get; set; }
        public string Code { get; set; }
        public string TokenizationId { get; set; }
    }
    /// <summary>
    /// Wraps a single string payload whose contents are not typed here.
    /// </summary>
    public class GetResponse
    {
        public string data { get; set; }
    }
    public class PostReq
    {
        public string postdata { get; set; }
    }
    /// <summary>
    /// Base of the four request types below, so each request repeats the credentials and AuthType.
    /// </summary>
    public class CommonReq
    {
        public string RestId { get; set; }
        public string AdminUsername { get; set; }
        public string AdminPassword { get; set; }
        public string AuthType { get; set; }
    }
    /// <summary>
    /// Uses the same three mask names as paRestCalenderRes, which also adds RestLocationId.
    /// </summary>
    public class RestCalenderReq : CommonReq
    {

        public string ThisYearMask { get; set; }
        public string PrevYearMask { get; set; }
        public string NextYearMask { get; set; }
    }
    public class RestScheduleReq : CommonReq
    {
        public string MonSchedule { get; set; }
        public string TueSchedule { get; set; }
        public string WedSchedule { get; set; }
        public string ThuSchedule { get; set; }
        public string FriSchedule { get; set; }
        public string SatSchedule { get; set; }
        public string SunSchedule { get; set; }

    }
    /// <summary>
    /// Every value here is a string, while paRestScheduleDetail types RestScheduleId as long and
    /// IsClosed and Active as int, so an IsClosed of "1" must be parsed to 1 when moving between
    /// them.
    /// </summary>
    public class RestScheduleDetailReq : CommonReq
    {
        public string RestScheduleId { get; set; }
        public string Name { get; set; }
        public string OT1 { get; set; }
        public string CT1 { get; set; }
        public string OT2 { get; set; }
        public string CT2 { get; set; }
        public string FirstDel { get; set; }
        public string LastDel { get; set; }
        public string FirstOrd { get; set; }
        public string LastOrd { get; set; }
        public string IsClosed { get; set; }
        public string Active { get; set; }
    }

    public class CancelOrderReq : CommonReq
    {
        public string OrderId { get; set; }
    }
    public class paRestCalenderRes : CommonClass
    {
        public string RestLocationId { get; set; }
        public string ThisYearMask { get; set; }
        public string PrevYearMask { get; set; }
        public string NextYearMask { get; set; }
    }
    public class paRestScheduleRes : CommonClass
    {
        public string RestLocationId { get; set; }
        public string MonSchedule { get; set; }
        public string TueSchedule { get; set; }
        public string WedSchedule { get; set; }
        public string ThuSchedule { get; set; }
        public string FriSchedule { get; set; }
        public string SatSchedule { get; set; }
        public string SunSchedule { get; set; }
        /// <summary>
        /// Has no initializer, so it stays null until assigned.
        /// </summary>
        public List<paRestScheduleDetail> RestScheduleDetail { get; set; }
    }
    public class paRestScheduleDetail
    {
        public long RestScheduleId { get; set; }
        public string Name { get; set; }
        public string OT1 { get; set; }
        public string CT1 { get; set; }
        public string OT2 { get; set; }
        public string CT2 { get; set; }
        public string FirstDel { get; set; }
        public string LastDel { get; set; }
        public string FirstOrd { get; set; }
        public string LastOrd { get; set; }
        /// <summary>
        /// These are int here but strings in RestScheduleDetailReq.
        /// </summary>
        public int IsClosed { get; set; }
        public int Active { get; set; }
    }
}
