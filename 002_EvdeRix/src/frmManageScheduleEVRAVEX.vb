''' <summary>
''' The weekly schedule screen opened when Config.AppName is "EVRAVEX": the same screen as
''' frmManageSchedule.
''' </summary>
Public Class frmManageScheduleEVRAVEX
    Inherits frmManageSchedule

End Class
