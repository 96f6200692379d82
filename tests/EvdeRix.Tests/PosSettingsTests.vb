''' <summary>
''' The POS settings screen (frmUpdatePOSSettings) shown from a test, against the order and menu
''' stand-ins and the POS database stand-in: each test clicks one button and checks its result.
''' </summary>
Public Class PosSettingsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a freshly loaded screen, and
    ''' Dispose runs after every test.
    ''' </summary>
    Private ReadOnly form As frmUpdatePOSSettings
    ''' <summary>Caption and text of each message box the screen showed.</summary>
    Private ReadOnly messages As New List(Of String)
    ''' <summary>The file the open-file dialog picks when the screen shows one.</summary>
    Private pick As String = ""

    Public Sub New()
        ' The settings are saved to disk before the screen is created, so its Load reads
        ' Customization "true" and SplInstrSizeIncreased "no".
        FreshConfig()
        Config.Customization = "true"
        Config.SplInstrSizeIncreased = "no"
        Config.SaveConfigSettings()
        form = New frmUpdatePOSSettings()
        ' Show runs inside Answering, so any dialog that Load opens gets answered.
        Answering(AddressOf form.Show)
    End Sub

    ''' <summary>Puts back the shared settings these tests change.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the in-memory Config values are put back here. Nothing is saved to disk.
        form.Dispose()
        Config.AutoConfirm = "false"
        Config.Customization = "false"
        Config.SplInstrSizeIncreased = "no"
    End Sub

    ''' <summary>Runs the action while a timer answers each dialog it opens: a file dialog picks the file in pick, a message box is noted and closed.</summary>
    Private Sub Answering(ByVal action As Action)
        ' A Windows Forms timer ticks on the UI thread, so it only fires while the action is
        ' pumping messages, for example inside a modal dialog's own loop.
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       ' ToList takes a snapshot of the open forms first, because
                                       ' closing a box changes Application.OpenForms.
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                           ' A modal form with a plain ComboBox in DropDown style
                                           ' is treated as the file dialog. The exact type check
                                           ' leaves out ComboBox subclasses.
                                           Dim name As ComboBox = box.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                                           If name IsNot Nothing Then
                                               name.Text = pick
                                               box.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                           Else
                                               ' For a message box, the caption is recorded
                                               ' together with the text of each of its controls,
                                               ' joined by spaces.
                                               messages.Add(box.Text & ": " & String.Join(" ", box.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                               box.Close()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            ' The action runs while the timer is live. Leaving the Using block disposes the timer,
            ' so dialogs opened later are not answered.
            action()
        End Using
    End Sub

    Private Function Find(Of T As Control)(ByVal name As String) As T
        ' The search covers nested controls and takes the first match. A missing name throws on
        ' the (0) index.
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Opens the button's tab, as a user would, and clicks it.</summary>
    Private Sub Click(ByVal button As String)
        Dim page As Control = Find(Of Button)(button)
        ' The loop climbs parents until it reaches the TabPage that holds the button. Selecting
        ' that page puts the button on the visible tab before it is clicked.
        Do Until TypeOf page Is TabPage
            page = page.Parent
        Loop
        DirectCast(page.Parent, TabControl).SelectedTab = DirectCast(page, TabPage)
        Answering(AddressOf Find(Of Button)(button).PerformClick)
    End Sub

    Private Function PosData(ByVal file As String) As String
        Return Path.Combine(CommonTasks.GetStartupPathForPosData(), file)
    End Function

    Private Sub Save()
        ' Every save uses the POS type "Aldelo", which the reload test expects to read back.
        Find(Of ComboBox)("cmbPosType").Text = "Aldelo"
        Click("btnSave")
    End Sub

    <Fact>
    Public Sub LoadFillsListsAndAsksTheServerForTheLocation()
        Assert.Equal(3, Find(Of ComboBox)("cmbOnlineEmployee").Items.Count)
        Assert.Equal(5, Find(Of ComboBox)("cmbDelay").Items.Count)
        ' Load fills both lists and asks the server for the location. "180" is the RL that the
        ' upload test expects.
        Assert.Equal("180", Find(Of TextBox)("txtRestLocation").Text)
    End Sub

    <Fact>
    Public Sub SaveWritesEncryptedSettingsThatTheScreenReloads()
        Find(Of TextBox)("txtEntirePizza").Text = "Whole Pie"
        Find(Of ComboBox)("cmbDelay").Text = "30"
        Find(Of ComboBox)("cmbOnlineEmployee").SelectedValue = "3"
        Find(Of CheckBox)("chbAutoConfirm").Checked = True
        Save()

        Assert.Contains(messages, Function(m) m.Contains("POS Settings Configured Successfully"))
        Assert.Equal("true", Config.AutoConfirm)
        Dim saved As String = File.ReadAllText(CommonTasks.GetDataStartupPath() & "CONFIG/POSConfigSettings.xml")
        ' The saved file must not contain the plain text, because the values are stored encrypted.
        Assert.DoesNotContain("Whole Pie", saved)
        ' A second screen loads the saved file, so each field must come back as it was set.
        Using reloaded As New frmUpdatePOSSettings()
            Answering(AddressOf reloaded.Show)
            Assert.Equal("Whole Pie", reloaded.Controls.Find("txtEntirePizza", True)(0).Text)
            Assert.Equal("30", reloaded.Controls.Find("cmbDelay", True)(0).Text)
            Assert.Equal("Aldelo", reloaded.Controls.Find("cmbPosType", True)(0).Text)
            Assert.Equal("3", CStr(DirectCast(reloaded.Controls.Find("cmbOnlineEmployee", True)(0), ComboBox).SelectedValue))
        End Using
    End Sub

    <Fact>
    Public Sub CreateMenuXmlWritesTheNextVersionAndBacksUpTheOld()
        Save()
        Click("btnCreateMenuxml")
        ' The second create writes Menu_2.xml and moves Menu_1.xml to the backup folder. The save
        ' after it writes version 2 into POSConfigSettings.xml.
        Click("btnCreateMenuxml")
        Save()

        Assert.Equal("Menu XML Created Successfully", Find(Of Label)("lblStatus").Text)
        Assert.Equal({"Menu_2.xml"}, Directory.GetFiles(PosData("Menu_XML_File/Current_Menu_XML")).Select(AddressOf Path.GetFileName))
        Assert.True(File.Exists(PosData("Menu_XML_File/Back_Up_Old_Menu_XML/Menu_1.xml")))
        Dim saved As New DataSet()
        saved.ReadXml(CommonTasks.GetDataStartupPath() & "CONFIG/POSConfigSettings.xml")
        ' The values are decrypted in place before the version number is read.
        CommonTasks.DecryptTable(saved)
        Assert.Equal("2", saved.Tables("MenuXmlVersionNumber").Rows(0)("MenuXmlVersion"))
    End Sub

    <Fact>
    Public Sub SelectedMenuXmlIsUploadedToTheMenuUrl()
        Save()
        Click("btnCreateMenuxml")
        ' pick is set before the click, so the timer types this path into the open-file dialog.
        pick = PosData("Menu_XML_File/Current_Menu_XML/Menu_1.xml")
        Click("btnSelectXML")
        Dim seen As Integer = Log().Length
        Click("btnUpload")

        Assert.Equal("File Uploaded On Server. Thank You.", Find(Of Label)("lblStatus1").Text)
        ' RL=180 is the location that Load filled in. Items and Result come from the log entry
        ' that the upload produced.
        Assert.Contains("MenuUpload" & vbTab & "RL=180" & vbTab & "Items=4" & vbTab & "Result=Taken", Log().Substring(seen))
    End Sub

    <Fact>
    Public Sub MappingFileIsImportedFromTheMappingUrl()
        Save()
        ' This primes the menu URL for location 180 with one item, 101 "Cheese Pizza".
        Send("poscatch/menu/?RL=180", "<Menu><MenuItems><MenuItemId>101</MenuItemId><MenuItemText>Cheese Pizza</MenuItemText></MenuItems></Menu>")
        Click("btnGetMappDet")

        Assert.Contains(messages, Function(m) m.Contains("Mapping File Imported Successfully."))
        ' The menu item id 101 must appear in the mapping file as POSItemId 101.
        Assert.Contains("<POSItemId>101</POSItemId>", File.ReadAllText(PosData("Mapping_XML_File/MappingXML.xml")))
    End Sub

    <Fact>
    Public Sub SpecialInstructionsSizeIsIncreased()
        Click("btnSplInstructions")

        Assert.Equal("Increased", Find(Of Button)("btnSplInstructions").Text)
        ' The screen saves "Yes", even though the constructor set "no".
        Assert.Equal("Yes", Config.SplInstrSizeIncreased)
        Dim size As DataSet = New OnlineOrderProcessing.CommonFunctions().dsQueryResult("select FieldSize from FieldSizes where FieldName = 'SpecialInstructions'")
        ' The FieldSizes row for SpecialInstructions must now hold the size that CommonFunctions
        ' declares.
        Assert.Equal(OnlineOrderProcessing.CommonFunctions.SpecialInstructionsSize, size.Tables(0).Rows(0)("FieldSize"))
    End Sub
End Class
