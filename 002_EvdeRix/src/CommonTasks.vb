Imports System.IO
Imports System.Reflection

Namespace Global.RestAdminBL

    ''' <summary>
    ''' The client's data folders, logs, machine id and config file handling. The older files
    ''' call this class CommonClass and CommonClass1 (project Import aliases).
    ''' </summary>
    Public Class CommonTasks
        Public Shared sClientMachineId As String
        Public Shared sClientLocationId As String

        ''' <summary>The POS link library reads the saved POS settings through this class's decryption.</summary>
        Shared Sub New()
            OnlineOrderProcessing.PosLink.DecryptTable = AddressOf DecryptTable
        End Sub

        ''' <summary>The data folder (alroNex under the user's local application data), ending with a separator.</summary>
        Public Shared Function GetDataStartupPath() As String
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "alroNex") & Path.DirectorySeparatorChar
        End Function

        Public Shared Function GetStartupPathForDataFiles() As String
            Return GetDataStartupPath() & "DATA" & Path.DirectorySeparatorChar
        End Function

        Public Shared Function GetPathForOrderFiles() As String
            Return GetStartupPathForDataFiles() & "ORDER" & Path.DirectorySeparatorChar
        End Function

        Public Shared Function GetStartupPathForPosData() As String
            Return GetDataStartupPath() & "POSDATA"
        End Function

        Public Shared Sub CreateErrorLog(ByVal ex As Exception)
            WriteLog("ErrorLog.txt", ex.ToString())
        End Sub

        Public Shared Sub UpdateErrorLog(ByVal message As String)
            WriteLog("ErrorLog.txt", message)
        End Sub

        Public Shared Sub CreateNCCErrorLog(ByVal message As String)
            WriteLog("NCCErrorLog.txt", message)
        End Sub

        Private Shared Sub WriteLog(ByVal fileName As String, ByVal message As String)
            Try
                Directory.CreateDirectory(GetDataStartupPath() & "LOG")
                File.AppendAllText(GetDataStartupPath() & "LOG" & Path.DirectorySeparatorChar & fileName, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & Environment.NewLine)
            Catch
                ' A log that can't be written must not stop the caller.
            End Try
        End Sub

        ''' <summary>
        ''' The serial of the system volume (the drive letter names it on Windows): here the
        ''' file system id of the root volume, as statfs reports it.
        ''' </summary>
        Public Shared Function GetHardDiskSerialNo(ByVal drive As String) As String
            Try
                Dim info As New ProcessStartInfo("stat", "-f -c %i /")
                info.UseShellExecute = False
                info.RedirectStandardOutput = True
                Using p As Process = Process.Start(info)
                    Dim serial As String = p.StandardOutput.ReadToEnd().Trim().ToUpper()
                    p.WaitForExit()
                    If serial = "" Then Return Nothing
                    Return serial
                End Using
            Catch ex As Exception
                CreateErrorLog(ex)
                Return Nothing
            End Try
        End Function

        ''' <summary>One table "Settings" with a column for each Config field and one row of their values.</summary>
        Public Shared Function CreateConfigSettingsDataset() As DataSet
            Dim ds As New DataSet("ConfigSettings")
            Dim dt As DataTable = ds.Tables.Add("Settings")
            Dim row As DataRow = dt.NewRow()
            For Each field As FieldInfo In GetType(Config).GetFields(BindingFlags.Public Or BindingFlags.Static)
                dt.Columns.Add(field.Name)
                row(field.Name) = field.GetValue(Nothing)
            Next
            dt.Rows.Add(row)
            Return ds
        End Function

        ''' <summary>Loads CONFIG\ConfigSettings.xml into Config; columns it doesn't hold keep their values.</summary>
        Public Shared Sub ReadConfig()
            Dim configFile As String = GetDataStartupPath() & "CONFIG" & Path.DirectorySeparatorChar & "ConfigSettings.xml"
            If Not File.Exists(configFile) Then Return
            Dim ds As New DataSet
            ds.ReadXml(configFile)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            For Each column As DataColumn In ds.Tables(0).Columns
                Dim field As FieldInfo = GetType(Config).GetField(column.ColumnName, BindingFlags.Public Or BindingFlags.Static)
                If field IsNot Nothing AndAlso Not IsDBNull(row(column)) Then field.SetValue(Nothing, CStr(row(column)))
            Next
        End Sub

        ''' <summary>Encrypts every value of the DataSet in place with talsaTiaCrypt.</summary>
        Public Shared Sub EncryptTable(ByVal ds As DataSet)
            TransformTable(ds, AddressOf EvdeRix.talsaTiaCrypt.Encrypt)
        End Sub

        Public Shared Sub DecryptTable(ByVal ds As DataSet)
            TransformTable(ds, AddressOf EvdeRix.talsaTiaCrypt.Decrypt)
        End Sub

        Private Shared Sub TransformTable(ByVal ds As DataSet, ByVal transform As Func(Of String, String))
            For Each dt As DataTable In ds.Tables
                For Each row As DataRow In dt.Rows
                    For Each column As DataColumn In dt.Columns
                        If Not IsDBNull(row(column)) Then row(column) = transform(CStr(row(column)))
                    Next
                Next
            Next
            ds.AcceptChanges()
        End Sub
    End Class

End Namespace
