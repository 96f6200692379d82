/*
 * Drives RestCalendar, RestSchedule and OrderBL against a live admin service, with each call
 * building and sending its own request. Every reply is a DataSet whose first table carries the
 * service's Code and Message. The tests check that saves come back on the next read and that a
 * definition saved again under its id is replaced. They also check the refusal codes for bad
 * credentials, for invalid data and for an unreachable service.
 */
using System;
using System.Data;
using System.Linq;
using RestAdminBL;
using Xunit;

// Runs against the admin service stand-in that stubs/services.sh starts on 127.0.0.1:18080.
public class AdminServiceTests
{
    const string Url = "http://127.0.0.1:18080/admin/", User = "zendarexadmin", Pass = "admin180", Rest = "180";

    /// <summary>
    /// Status of a reply: row 0 of table 0, where "0" means accepted.
    /// </summary>
    static string Code(DataSet ds) => (string)ds.Tables[0].Rows[0]["Code"];

    [Fact]
    public void SavedCalendarComesBackOnTheNextRead()
    {
        // A fresh random mask means a value left over from an earlier run cannot make the read
        // pass. The 1/0/2 prefixes show which argument lands in which column.
        var mask = Guid.NewGuid().ToString("N");
        Assert.Equal("0", Code(new RestCalendar().SaveRestCalendar(User, Pass, Rest, Url, "1" + mask, "0" + mask, "2" + mask)));

        var ds = new RestCalendar().FillRestCalendar(User, Pass, Rest, Url);
        Assert.Equal("0", Code(ds));
        var row = ds.Tables[1].Rows[0];
        // The read's column order is not the save's argument order: the second argument comes back
        // first.
        Assert.Equal(new object[] { "0" + mask, "1" + mask, "2" + mask }, row.ItemArray);
    }

    [Fact]
    public void SavedWeekAndScheduleDefinitionsComeBackOnTheNextRead()
    {
        var name = "Lunch " + Guid.NewGuid().ToString("N").Substring(0, 8);
        Assert.Equal("0", Code(new RestSchedule().SaveRestCalSchedule(User, Pass, Rest, Url, "1", "2", "3", "4", "5", "6", name)));
        // An empty id asks for a new definition, and the service assigns its RestScheduleId.
        Assert.Equal("0", Code(new RestSchedule().SaveRestSchedule(User, Pass, Rest, Url, "", name, "11:00", "14:00", "", "", "11:30", "13:45", "11:00", "13:30", "0", "1")));

        var ds = new RestSchedule().FillRestSchedule(User, Pass, Rest, Url);
        Assert.Equal("0", Code(ds));
        Assert.Equal(new object[] { "1", "2", "3", "4", "5", "6", name }, ds.Tables[1].Rows[0].ItemArray);
        // The name is built from hex digits only, so it needs no quote escaping inside the Select
        // filter.
        var saved = ds.Tables[2].Select("Name = '" + name + "'");
        Assert.Single(saved);
        // Skip(1) drops the RestScheduleId, which the test cannot know in advance.
        Assert.Equal(new object[] { name, "11:00", "14:00", "", "", "11:30", "13:45", "11:00", "13:30", "0", "1" }, saved[0].ItemArray.Skip(1));

        // Sent again under its id, the definition is replaced, not added.
        var id = (string)saved[0]["RestScheduleId"];
        Assert.Equal("0", Code(new RestSchedule().SaveRestSchedule(User, Pass, Rest, Url, id, name, "12:00", "14:00", "", "", "", "", "", "", "1", "0")));
        saved = new RestSchedule().FillRestSchedule(User, Pass, Rest, Url).Tables[2].Select("Name = '" + name + "'");
        // The first save sent IsClosed 0 and Active 1, and the second sends 1 and 0. Reading the
        // flipped values proves the row was overwritten rather than a second one added, which
        // Single above would not catch on the later read.
        Assert.Equal(new object[] { id, "12:00", "1", "0" }, new[] { saved[0]["RestScheduleId"], saved[0]["OT1"], saved[0]["IsClosed"], saved[0]["Active"] });
    }

    [Fact]
    public void RefusedScheduleDefinitionsAndUnknownOrdersGiveTheServiceCodeAndMessage()
    {
        // "yes" in the IsClosed position breaks the 0-or-1 rule and gives code 3.
        var ds = new RestSchedule().SaveRestSchedule(User, Pass, Rest, Url, "", "Bad", "", "", "", "", "", "", "", "", "yes", "1");
        Assert.Equal("3", Code(ds));
        Assert.Equal("IsClosed and Active must be 0 or 1.", ds.Tables[0].Rows[0]["Message"]);

        ds = new OrderBL().CancelOrder(User, Pass, Rest, Url, "999999999001");
        Assert.Equal("5", Code(ds));
        Assert.Equal("Order 999999999001 not found.", ds.Tables[0].Rows[0]["Message"]);
    }

    /// <summary>
    /// A wrong user name or password gives code 1, and a restaurant other than the admin user's
    /// gives code 2.
    /// </summary>
    [Theory]
    [InlineData(User, "wrong", Rest, "1")]
    [InlineData("nobody", Pass, Rest, "1")]
    [InlineData(User, Pass, "181", "2")]
    public void EveryCallIsRefusedWithoutTheAdminUsersDetails(string user, string pass, string rest, string code)
    {
        var replies = new[]
        {
            new OrderBL().CancelOrder(user, pass, rest, Url, "1"),
            new RestCalendar().FillRestCalendar(user, pass, rest, Url),
            new RestCalendar().SaveRestCalendar(user, pass, rest, Url, "1", "1", "1"),
            new RestSchedule().FillRestSchedule(user, pass, rest, Url),
            new RestSchedule().SaveRestCalSchedule(user, pass, rest, Url, "1", "1", "1", "1", "1", "1", "1"),
            new RestSchedule().SaveRestSchedule(user, pass, rest, Url, "", "N", "", "", "", "", "", "", "", "", "0", "1"),
        };
        foreach (var ds in replies)
        {
            Assert.Equal(code, Code(ds));
            Assert.NotEqual("", ds.Tables[0].Rows[0]["Message"]);
        }
        // A refused read leaves its tables empty: one blank row, no definitions.
        Assert.Equal(DBNull.Value, replies[1].Tables[1].Rows[0]["ThisYearMask"]);
        // Index 1 is FillRestCalendar and index 3 is FillRestSchedule in the replies array above.
        Assert.Empty(replies[3].Tables[2].Rows);
    }

    [Fact]
    public void AServiceThatCannotBeReachedGivesCodeMinusOne()
    {
        // Port 1 on loopback is not the service, so the client's own failure path answers with
        // code -1.
        var ds = new RestCalendar().FillRestCalendar(User, Pass, Rest, "http://127.0.0.1:1/admin/");
        Assert.Equal("-1", Code(ds));
        // Even without a reply, the calendar table keeps its single blank row, as on a refused
        // read.
        Assert.Single(ds.Tables[1].Rows);
    }
}
