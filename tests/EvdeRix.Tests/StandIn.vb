Imports System.Net

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the stand-in server that stubs/services.sh starts on 127.0.0.1:18080: feeds orders,
''' reads back what the client sent, and gives each test a fresh data folder with the served config.
''' </summary>
Public Module StandIn
    Public Const Url As String = "http://127.0.0.1:18080/"

    Public Function Send(ByVal path As String, Optional ByVal body As String = "") As String
        Using client As New WebClient()
            client.Proxy = Nothing
            Return client.UploadString(Url & path, body)
        End Using
    End Function

    ''' <summary>Deletes the data folder; an earlier test's order thread may still be writing its last files.</summary>
    Public Sub ClearData()
        For tries = 1 To 20
            Try
                If Directory.Exists(CommonTasks.GetDataStartupPath()) Then Directory.Delete(CommonTasks.GetDataStartupPath(), True)
                Return
            Catch ex As IOException
                Threading.Thread.Sleep(250)
            End Try
        Next
    End Sub

    Public Function Log() As String
        Using client As New WebClient()
            client.Proxy = Nothing
            Return client.DownloadString(Url & "log")
        End Using
    End Function

    ''' <summary>Empties the data folder, makes its DATA folders and loads the served ConfigSettings.xml into Config, as a first run does.</summary>
    Public Sub FreshConfig()
        ClearData()
        Directory.CreateDirectory(CommonTasks.GetPathForOrderFiles())
        Dim ds As New DataSet()
        ds.ReadXml(New StringReader(Send("xml/NCC/1.0/ConfigSettings.xml")))
        For Each column As DataColumn In ds.Tables(0).Columns
            Dim field = GetType(Config).GetField(column.ColumnName)
            If field IsNot Nothing Then field.SetValue(Nothing, ds.Tables(0).Rows(0)(column).ToString())
        Next
    End Sub
End Module

''' <summary>Reaches the forms' private handlers and controls, as a click on them would.</summary>
Public Module FormDriver
    Private Const Members As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public

    Public Sub Handle(ByVal form As Object, ByVal handler As String, Optional ByVal sender As Object = Nothing)
        form.GetType().GetMethod(handler, Members).Invoke(form, {sender, EventArgs.Empty})
    End Sub

    Public Function Ctl(Of T)(ByVal form As Object, ByVal name As String) As T
        Return CType(form.GetType().GetField("_" & name, Members).GetValue(form), T)
    End Function

    Public Function Text(ByVal form As Object, ByVal name As String) As String
        Return Ctl(Of Control)(form, name).Text
    End Function

    ''' <summary>The main window's status bar text.</summary>
    Public Function StatusBarText(ByVal form As Object) As String
        Return Text(Ctl(Of Control)(form, "UcStatusBar1"), "lblStatus")
    End Function

    ''' <summary>Pumps the forms' messages, where timers and client events arrive, until done or the deadline.</summary>
    Public Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Double = 20) As Boolean
        Dim deadline = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return done()
    End Function

    ''' <summary>
    ''' Answers every message box shown while the result is alive with the given button (the
    ''' first button when the box has no such one), and keeps the texts it answered.
    ''' </summary>
    Public Function Answer(ByVal result As DialogResult) As DialogAnswerer
        Return New DialogAnswerer(result)
    End Function

    Public Class DialogAnswerer
        Implements IDisposable
        Public ReadOnly Texts As New List(Of String)
        Private ReadOnly timer As New Timer With {.Interval = 100}

        Public Sub New(ByVal result As DialogResult)
            AddHandler timer.Tick, Sub()
                                       For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.GetType().Name.Contains("MessageBox")).ToList()
                                           ' Mono's message box draws its text itself, from the field msgbox_text.
                                           Texts.Add(box.Text & "|" & CStr(box.GetType().GetField("msgbox_text", Members).GetValue(box)))
                                           Dim buttons = box.Controls.OfType(Of Button)().ToList()
                                           Dim button = If(buttons.FirstOrDefault(Function(b) b.DialogResult = result), buttons.FirstOrDefault())
                                           If button IsNot Nothing Then button.PerformClick() Else box.Close()
                                       Next
                                   End Sub
            timer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class
End Module
