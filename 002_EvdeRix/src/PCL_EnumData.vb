''' <summary>
''' Order status codes: Pending is 0 and TimedOut is 1.
''' </summary>
Public Class PCL_EnumData
    Public Enum eStatus
        Pending = 0
        TimedOut = 1
    End Enum
End Class
