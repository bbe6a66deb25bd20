Imports UniService_Installer

''' <summary>
''' Each test gets a fresh home folder, event log and settings section from TestBase, so saved
''' entries and service records never carry over between tests.
''' </summary>
Public Class InstallerTests
    Inherits TestBase

    ''' <summary>Opens the installer window as its start does, with Form Load run.</summary>
    Private Shared Function Installer() As frmMain
        ' Show, not ShowDialog, runs Form Load yet returns at once, so the test thread stays free
        ' to click the form's controls and read its fields.
        Dim form As New frmMain
        form.Show()
        Return form
    End Function

    ''' <summary>Browse EXE file, with file picked in the dialog.</summary>
    Private Shared Function Browse(ByVal form As frmMain, ByVal file As String) As List(Of String)
        ' The file name is preset before the dialog opens; the thread in Answered presses Return
        ' on the dialog, which accepts that name.
        form.OpenFileDialog1.FileName = file
        ' The returned list holds only message box texts, so an empty list means the pick raised
        ' no warning.
        Return Answered(Sub() CallPrivate(form, "LinkLabel1_LinkClicked", form.LinkLabel1, Nothing))
    End Function

    <Fact> Public Sub StartListsSavedServicesByTheNameAfterTheLastSlash()
        ' Keys 1 and 3 leave a gap at 2, and the paths use both slash styles, so both the name
        ' split and the key choice are exercised.
        SaveSetting("VELDAZO Service Installer", Section, "1", "/srv/tools/UniService_1")
        SaveSetting("VELDAZO Service Installer", Section, "3", "C:\Tools\UniService_3")
        Using form As frmMain = Installer()
            Assert.Matches("^UniService Installer \S+  DEMO VERSION$", form.Text)
            ' Columns 0, 2 and 3 are name, path and key; "C:\Tools\UniService_3" gives the name
            ' "UniService_3", so a backslash splits the name just as "/" does.
            Dim rows = form.DataTable1.Rows.Cast(Of DataRow).Select(Function(r) r(0) & "|" & r(2) & "|" & r(3))
            Assert.Equal({"UniService_1|/srv/tools/UniService_1|1", "UniService_3|C:\Tools\UniService_3|3"}, rows)
            ' The next key is the first free number, not the highest plus one: with 1 and 3 taken,
            ' it is 2.
            Assert.Equal(2, PrivateField(form, "NextRegKey"))
        End Using
    End Sub

    <Fact> Public Sub BrowseFillsTheFormForAnExeAndWarnsForAnyOtherFile()
        Dim folder As String = AppFolder("browse")
        File.WriteAllText(Path.Combine(folder, "notes.txt"), "")
        Using form As frmMain = Installer()
            Assert.Empty(Browse(form, Path.Combine(folder, "app.exe")))
            Assert.Equal(Path.Combine(folder, "app.exe"), form.Label5.Text)
            ' With no saved entries, the first free number is 1, so the name offered is
            ' UniService_1.
            Assert.Equal("UniService_1", form.Label6.Text)
            ' The install path is the picked file's folder with a "/" appended.
            Assert.Equal(folder & "/", PrivateField(form, "installPath"))
            Assert.True(form.GroupBox1.Enabled AndAlso form.CheckBox1.Checked AndAlso form.CheckBox2.Checked)
            Assert.Equal({"This file is not executable!"}, Browse(form, Path.Combine(folder, "notes.txt")))
            ' A rejected file leaves the previously picked exe in place.
            Assert.Equal(Path.Combine(folder, "app.exe"), form.Label5.Text)
        End Using
    End Sub

    <Theory>
    <InlineData(True, True, "interact", "auto")>
    <InlineData(True, False, Nothing, "auto")>
    <InlineData(False, True, "interact", Nothing)>
    <InlineData(False, False, Nothing, Nothing)>
    Public Sub CreateServiceCopiesTheHostWritesTheIniSavesTheEntryAndCreatesTheService(ByVal autoStart As Boolean, ByVal interact As Boolean, ByVal type As String, ByVal start As String)
        Dim folder As String = AppFolder("create" & autoStart & interact)
        ' The records land under the test home folder because SC_SERVICES_DIR is unset and HOME is
        ' set to Work.
        Dim record As String = Path.Combine(Work, ".sc-services", "UniService_1")
        ' A record file exists only for options passed at create, so an option that was left out
        ' reads as Nothing; the theory cases rely on this.
        Dim recorded = Function(name As String) If(File.Exists(Path.Combine(record, name)), File.ReadAllText(Path.Combine(record, name)), Nothing)
        Using form As frmMain = Installer()
            Browse(form, Path.Combine(folder, "app.exe"))
            form.CheckBox1.Checked = autoStart
            form.CheckBox3.Checked = interact
            Assert.Empty(Answered(AddressOf form.Button1.PerformClick))
            Assert.Equal(File.ReadAllBytes(Path.Combine(Bin, "UniService.exe")), File.ReadAllBytes(Path.Combine(folder, "UniService_1.exe")))
            Dim ini() As String = File.ReadAllLines(Path.Combine(folder, "wsTM.ini"))
            ' The first ini line decodes to the exe path, the ":,:" separator and 5.
            Assert.Equal(Path.Combine(folder, "app.exe") & ":,:5", New Global.UniService.UniService().decryptedString(ini(0)))
            Assert.StartsWith("This file was auto-created", ini(2))
            ' The saved setting is the folder plus the service name, without ".exe".
            Assert.Equal(Path.Combine(folder, "UniService_1"), GetSetting("VELDAZO Service Installer", Section, "1"))
            Assert.Equal(Path.Combine(folder, "UniService_1.exe"), recorded("binpath"))
            Assert.Equal(type, recorded("type"))
            Assert.Equal(start, recorded("start"))
            ' Creation leaves the start of the service to Timer1, so only the timer's being
            ' enabled is checked here.
            Assert.True(form.Timer1.Enabled)
        End Using
        ' Create fails with 1073 when the record folder exists, so it is removed to let the next
        ' theory case create UniService_1 again.
        Directory.Delete(record, True)
    End Sub

    <Fact> Public Sub CreateServiceRefusesAFolderThatHoldsTheServiceExeOrAnIni()
        Dim withExe As String = AppFolder("refuse-exe")
        File.WriteAllText(Path.Combine(withExe, "UniService_1.exe"), "")
        Dim withIni As String = AppFolder("refuse-ini")
        File.WriteAllText(Path.Combine(withIni, "wsTM.ini"), "")
        Using form As frmMain = Installer()
            Browse(form, Path.Combine(withExe, "app.exe"))
            Assert.Equal({"UniService_1.exe file already exists in destination’s folder." & vbCrLf & "Can’t create services. Rename the service name."},
                         Answered(AddressOf form.Button1.PerformClick))
            ' Each refusal happens before anything is written: the exe case copies no ini, the ini
            ' case copies no exe, and no setting is saved.
            Assert.False(File.Exists(Path.Combine(withExe, "wsTM.ini")))
            Browse(form, Path.Combine(withIni, "app.exe"))
            Assert.Equal({"wsTM.ini file already exists in destination’s folder." & vbCrLf & "Can’t create two services in the same directory."},
                         Answered(AddressOf form.Button1.PerformClick))
            Assert.False(File.Exists(Path.Combine(withIni, "UniService_1.exe")))
            Assert.Equal(String.Empty, GetSetting("VELDAZO Service Installer", Section, "1"))
        End Using
    End Sub

    <Fact> Public Sub DeleteServiceStopsAndDeletesItAndRemovesBothFilesAndTheEntry()
        Dim folder As String = AppFolder("delete")
        Using form As frmMain = Installer()
            Browse(form, Path.Combine(folder, "app.exe"))
            ' The form is disposed before Timer1 can fire, so the start is done by hand below.
            Answered(AddressOf form.Button1.PerformClick)
        End Using
        ' What the create timer goes on to do: start the service, whose demo box is answered.
        Shell("sc.exe start UniService_1", AppWinStyle.Hide, True)
        AnswerServiceDemoBox()
        Assert.True(Eventually(Function() Running("app")))
        Using form As frmMain = Installer()
            ' The confirm box and the success box are both collected, in order.
            Dim texts As List(Of String) = Answered(
                Sub()
                    form.Button2.PerformClick()
                    ' Events are pumped until StopServiceDelay turns itself off; otherwise its
                    ' tick, which finishes the uninstall, would never run on this thread.
                    Do While form.StopServiceDelay.Enabled
                        Application.DoEvents()
                    Loop
                End Sub)
            Assert.Equal({"Do you want to remove UniService_1 from this computer?", "Service successfully Uninstalled."}, texts)
            Assert.Equal(0, form.DataTable1.Rows.Count)
        End Using
        Assert.False(Running("app"))
        Assert.Contains("UniService and app was stopped.", EventLogText())
        ' Only app.exe remains: both the host copy and wsTM.ini are gone.
        Assert.Equal({Path.Combine(folder, "app.exe")}, Directory.GetFiles(folder))
        Assert.False(Directory.Exists(Path.Combine(Work, ".sc-services", "UniService_1")))
        Assert.Equal(String.Empty, GetSetting("VELDAZO Service Installer", Section, "1"))
    End Sub

    <Fact> Public Sub ToolbarActionsArePickedByImageIndex()
        Using form As frmMain = Installer()
            Assert.Equal(4, form.ImageList1.Images.Count)
            ' The toolbar handler picks its action by ImageIndex, so the button is found by index
            ' 2 rather than by its position.
            Dim update As ToolBarButton = form.ToolBar1.Buttons.Cast(Of ToolBarButton).Single(Function(b) b.ImageIndex = 2)
            Assert.Equal("Check For Update", update.ToolTipText)
            Assert.Equal({"Updates are disabled in the demo version."},
                         Answered(Sub() CallPrivate(form, "ToolBar1_ButtonClick", form.ToolBar1, New ToolBarButtonClickEventArgs(update))))
        End Using
        ' The help file has a .doc name but holds RTF text.
        Assert.StartsWith("{\rtf1", File.ReadAllText(Path.Combine(Bin, "UniService Installer.doc")))
    End Sub

End Class
