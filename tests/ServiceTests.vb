Imports UniService_Installer

''' <summary>
''' Each test here runs the service in process or under mono-service, and stops it so app.exe does
''' not outlive the test.
''' </summary>
Public Class ServiceTests
    Inherits TestBase

    ''' <summary>The service as the service manager drives it.</summary>
    Private Class Hosted
        Inherits Global.UniService.UniService
        ''' <summary>
        ''' OnStart and OnStop are protected, so this subclass exposes them.
        ''' </summary>
        Public Sub Start()
            OnStart(Nothing)
        End Sub
        Public Sub Halt()
            OnStop()
        End Sub
    End Class

    ''' <summary>The ini line as the installer encodes it.</summary>
    Private Shared Function Encoded(ByVal text As String) As String
        ' The encoder lives on the installer form; the form is only constructed, never shown, and
        ' is disposed at once.
        Using form As New frmMain
            Return form.encryptedString(text)
        End Using
    End Function

    ''' <summary>A service whose wsTM.ini, beside it, starts with line; its demo box is answered.</summary>
    Private Shared Function Started(ByVal line As String) As Hosted
        File.WriteAllText(Path.Combine(Bin, "wsTM.ini"), line & vbCrLf)
        Dim service As New Hosted
        ' Exactly one message box, the demo box, opens during start.
        Assert.Equal(1, Answered(AddressOf service.Start).Count)
        Return service
    End Function

    <Theory>
    <InlineData("")>
    <InlineData(" /x")>
    Public Sub StartLaunchesTheProgramNamedInTheIniAndLogs(ByVal arguments As String)
        ' Arguments go after the path and before ":,:", in the same encoded line.
        Dim service As Hosted = Started(Encoded(Path.Combine(AppFolder("start"), "app.exe") & arguments & ":,:5"))
        Try
            Assert.True(Running("app"))
            Assert.Contains("UniService start the app", EventLogText())
        Finally
            ' Halting in Finally stops app.exe even when an assert fails, so later Running("app")
            ' checks are not misled.
            service.Halt()
        End Try
    End Sub

    <Fact> Public Sub StopEndsTheProgramAndLogs()
        Dim service As Hosted = Started(Encoded(Path.Combine(AppFolder("stop"), "app.exe") & ":,:5"))
        service.Halt()
        ' app.exe ends after Halt returns, so the check polls.
        Assert.True(Eventually(Function() Not Running("app")))
        Assert.Contains("UniService and app was stopped.", EventLogText())
    End Sub

    <Fact> Public Sub WatchdogLogsAndEndsTheServiceOnceTheProgramIsGone()
        Dim folder As String = AppFolder("watchdog")
        File.Copy(Path.Combine(Bin, "UniService.exe"), Path.Combine(folder, "UniService_1.exe"))
        File.WriteAllText(Path.Combine(folder, "wsTM.ini"), Encoded(Path.Combine(folder, "app.exe") & ":,:1") & vbCrLf)
        ' With --no-daemon, host is the service process itself, so WaitForExit sees the service
        ' end.
        Dim host As Process = Process.Start("mono-service", "--no-daemon -l:" & folder & "/lock -d:" & folder & " " & folder & "/UniService_1.exe")
        AnswerServiceDemoBox()
        Assert.True(Eventually(Function() Running("app")))
        Process.GetProcessesByName("app")(0).Kill()
        ' After the kill, the service ends by itself within ten seconds.
        Assert.True(host.WaitForExit(10000))
        Assert.Contains("UniService cannot join the app. - app should be closed.", EventLogText())
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("x19Zabc")>
    <InlineData(":,:0")>
    Public Sub StartStartsNothingForAnEmptyOrUndecodableLineOrAnIntervalUnderOneSecond(ByVal line As String)
        ' The ":,:0" case needs a real encoded path so that only the interval of 0 decides; the
        ' other lines are used as they stand.
        If line = ":,:0" Then line = Encoded(Path.Combine(AppFolder("nothing"), "app.exe") & line)
        Started(line).Halt()
        Assert.False(Running("app"))
        Assert.Equal(String.Empty, EventLogText())
    End Sub

    <Fact> Public Sub StartFailsForALineWithoutTheInterval()
        ' An encoded line with no ":,:" part makes start throw instead of doing nothing.
        Assert.Throws(Of IndexOutOfRangeException)(Sub() Started(Encoded("/opt/app.exe")))
    End Sub

    <Fact> Public Sub TheEncodingsRandomDigitsDoNotMatterToTheDecoding()
        Dim first As String = Encoded("/opt/app.exe:,:7")
        Dim second As String = Encoded("/opt/app.exe:,:7")
        ' The encoder adds random digits, so the same text encodes differently each time, yet both
        ' decode alike.
        Assert.NotEqual(first, second)
        Assert.Equal("/opt/app.exe:,:7", New Global.UniService.UniService().decryptedString(first))
        Assert.Equal("/opt/app.exe:,:7", New Global.UniService.UniService().decryptedString(second))
    End Sub

End Class
