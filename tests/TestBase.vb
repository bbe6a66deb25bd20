<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a home folder of their own (the installer's settings and the sc.exe
''' records), the sc.exe stand-in on PATH, an event log folder, a native program for the
''' service to watch, and a user who answers each message box with Return.
''' </summary>
Public MustInherit Class TestBase
    Implements IDisposable

    Protected Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    Protected Shared ReadOnly Work As String = Path.Combine(Bin, "work")
    Protected Shared ReadOnly EventLogDir As String = Path.Combine(Work, "eventlog")
    Protected Const Section As String = "Installed Services"

    Shared Sub New()
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Work)
        Environment.SetEnvironmentVariable("HOME", Work)
        Environment.SetEnvironmentVariable("PATH", Bin & ":" & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & EventLogDir)
        File.WriteAllText(Path.Combine(Work, "app.c"), "#include <unistd.h>" & vbLf & "int main(void){for(;;)pause();}" & vbLf)
        ' The test host's base folder has no trailing separator, so the installer's
        ' App_Path() & "UniService.exe" names a file beside that folder: the host stands there too.
        File.Copy(Path.Combine(Bin, "UniService.exe"), Bin & "UniService.exe", True)
    End Sub

    ''' <summary>Each test reads only the event log entries written while it runs.</summary>
    Public Sub New()
        If Directory.Exists(EventLogDir) Then Directory.Delete(EventLogDir, True)
    End Sub

    ''' <summary>A new empty folder holding app.exe, a native program that runs until it is killed.</summary>
    Protected Shared Function AppFolder(ByVal name As String) As String
        Dim folder As String = Path.Combine(Work, name)
        Directory.CreateDirectory(folder)
        Process.Start("gcc", "-o """ & Path.Combine(folder, "app.exe") & """ """ & Path.Combine(Work, "app.c") & """").WaitForExit()
        Return folder
    End Function

    Protected Shared Function Running(ByVal name As String) As Boolean
        Return Process.GetProcessesByName(name).Length > 0
    End Function

    Protected Shared Function EventLogText() As String
        If Not Directory.Exists(EventLogDir) Then Return String.Empty
        Return String.Join(vbLf, Directory.GetFiles(EventLogDir, "*.log", SearchOption.AllDirectories).Select(AddressOf File.ReadAllText))
    End Function

    ''' <summary>Waits up to ten seconds for a condition.</summary>
    Protected Shared Function Eventually(ByVal condition As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 100
            If condition() Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return condition()
    End Function

    ''' <summary>
    ''' Runs action while another thread answers each modal box it opens with Return, as a user
    ''' would; returns the texts of the message boxes in the order they came.
    ''' </summary>
    Protected Shared Function Answered(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim done As Boolean = False
        Dim before As Form() = Application.OpenForms.Cast(Of Form).ToArray()
        Dim user As New Threading.Thread(
            Sub()
                Dim seen As New List(Of Form)(before)
                Do Until done
                    For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        If box.Visible AndAlso Not seen.Contains(box) Then
                            seen.Add(box)
                            Dim text As FieldInfo = box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            If text IsNot Nothing Then texts.Add(CStr(text.GetValue(box)))
                            Do While box.Visible
                                Threading.Thread.Sleep(300)
                                If box.Visible Then Process.Start("xdotool", "key Return").WaitForExit()
                            Loop
                        End If
                    Next
                    Threading.Thread.Sleep(100)
                Loop
            End Sub)
        user.Start()
        Try
            action()
        Finally
            done = True
            user.Join()
        End Try
        Return texts
    End Function

    ''' <summary>Answers the demo box of a service running in a process of its own.</summary>
    Protected Shared Sub AnswerServiceDemoBox()
        Process.Start("timeout", "20 xdotool search --sync --name ""^DEMO VERSION$"" windowfocus key Return").WaitForExit()
    End Sub

    Protected Shared Function PrivateField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Protected Shared Sub CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object)
        target.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            DeleteSetting("VELDAZO Service Installer", Section)
        Catch ex As ArgumentException
        End Try
    End Sub

End Class
