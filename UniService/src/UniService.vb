' Runs as a Windows service that starts one program named in an encoded settings file and watches
' it. OnStart decodes the settings, launches the program, sets App to its process name and starts
' a repeating timer. TimerFired and zaustaviProgram compare App with running process names and use
' it as the event log source.
Imports System.IO
Imports System.ServiceProcess
Imports System.Timers

Public Class UniService
  Inherits System.ServiceProcess.ServiceBase
  Private t As Timers.Timer
  ''' <summary>
  ''' Stays empty if the settings decode to nothing or the interval is under one second.
  ''' </summary>
  Private App As String = String.Empty

#Region " Component Designer generated code "
  Public Sub New()
    MyBase.New()

    ' This call is required by the Component Designer.
    InitializeComponent()
  End Sub


  ' The main entry point for the process
  <MTAThread()> _
  Shared Sub Main()
    Dim ServicesToRun() As System.ServiceProcess.ServiceBase
    ' Only this one service is hosted; Run blocks until the service control manager ends it.
    ServicesToRun = New System.ServiceProcess.ServiceBase() {New UniService}

    System.ServiceProcess.ServiceBase.Run(ServicesToRun)
  End Sub

  'Required by the Component Designer
  Private components As System.ComponentModel.IContainer

  ' NOTE: The following procedure is required by the Component Designer
  ' It can be modified using the Component Designer.  Do not modify it
  ' using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    '
    'UniService
    '
    Me.ServiceName = "UniService"

  End Sub

  ' Clean up any resources being used.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub
#End Region
  ''' <summary>
  ''' Takes 7-character blocks and reads digits 2 to 4 of each. That number divided by 3 gives the
  ''' character code, so digits 195 give code 65, "A". Any unreadable block empties the whole
  ''' result.
  ''' </summary>
  Function decryptedString(ByVal kodirano As String) As String
    Dim sDECRYPT As String = String.Empty
    Dim i As Integer
    Dim deo As String
    Try
      For i = 1 To Len(kodirano) Step 7
        deo = Mid(kodirano, i + 1, 3)
        sDECRYPT = sDECRYPT & Chr(CInt(deo) / 3)
      Next
    Catch ex As Exception
      sDECRYPT = String.Empty
    End Try
    Return sDECRYPT
  End Function
  Function App_Path() As String
    Return System.AppDomain.CurrentDomain.BaseDirectory
  End Function
  Protected Overrides Sub OnStart(ByVal args() As String)
    Try
      MsgBox("You have a demo version of UniService." & vbCrLf & _
      "To avoid this message, you can purchase the full version." & vbCrLf & _
      "Go to the Web page http://www.vendor.example/UniService.html to see the details.", _
      vbQuestion, "DEMO VERSION")

      Dim loz As String = String.Empty
      Dim putanja As String = String.Empty
      Dim konfiguracija As String
      ' Only the first line of the file is read, and the file must sit in the service's base
      ' directory.
      Dim sr As New StreamReader(App_Path() & "\wsTM.ini")
      loz = sr.ReadLine()
      sr.Close()
      konfiguracija = decryptedString(loz)
      If konfiguracija <> String.Empty Then
        ' The first field is the command line. The second is the interval in seconds, so "30"
        ' gives a 30000 ms timer.
        Dim cfg() As String = Split(konfiguracija, ":,:")
        putanja = cfg(0)
        Dim vreme As Integer = CInt(cfg(1)) * 1000
        ' Zero, negative or missing intervals leave the service running but idle.
        If vreme >= 1000 Then
          Shell(putanja, AppWinStyle.NormalFocus)
          ' App becomes the bare file name without quotes, ".exe" or the arguments after it. That
          ' is the form matched against Process.ProcessName and used as the event log source.
          App = Replace(putanja, Chr(34), "")
          App = Strings.Left(App, InStr(App & ".exe", ".exe") - 1)
          Dim App_pom As String = String.Empty
          ' Collects characters backwards up to the last slash, so "C:\Tools\app" becomes "app";
          ' with no slash, App is kept whole.
          For i As Integer = Len(App) To 1 Step -1
            If Mid(App, i, 1) = "\" Or Mid(App, i, 1) = "/" Then
              App = App_pom
              Exit For
            Else
              App_pom = Mid(App, i, 1) & App_pom
            End If
          Next
          ' AutoReset makes TimerFired run after every interval until OnStop stops it.
          t = New System.Timers.Timer(vreme)
          AddHandler t.Elapsed, AddressOf Me.TimerFired
          With t
            .AutoReset = True
            .Enabled = True
            .Start()
          End With
          Dim Log As New System.Diagnostics.EventLog
          If Not System.Diagnostics.EventLog.SourceExists(App) Then
            System.Diagnostics.EventLog.CreateEventSource(App, "Application")
          End If
          Log.Source = App
          Log.WriteEntry("UniService start the " & App)
        End If
      End If
    Catch ex As Exception
      ' Thrown on, the failure is logged and the service does not start.
      Throw
    End Try
  End Sub

  Protected Overrides Sub OnStop()
    ' t is Nothing when OnStart did not launch the program.
    If t IsNot Nothing Then
      t.Stop()
      t.Dispose()
    End If
    zaustaviProgram()
  End Sub
  Private Sub zaustaviProgram()
    Try
      Dim pArr() As Process
      Dim p As Process
      pArr = Process.GetProcesses()
      For Each p In pArr
        ' Only the first matching process is killed and logged; errors are swallowed.
        If p.ProcessName = App Then
          p.Kill()
          p.Dispose()
          Dim Log As New System.Diagnostics.EventLog
          If Not System.Diagnostics.EventLog.SourceExists(App) Then
            System.Diagnostics.EventLog.CreateEventSource(App, "Application")
          End If
          Log.Source = App
          Log.WriteEntry("UniService and " & App & " was stopped.")
          Exit Sub
        End If
      Next
    Catch ex As Exception
    End Try
  End Sub
  Private Sub TimerFired(ByVal sender As Object, ByVal e As ElapsedEventArgs)
    Try
      Dim pArr() As Process
      Dim p As Process
      pArr = Process.GetProcesses()
      ' A process with the matching name means the program is alive, so this tick does nothing.
      For Each p In pArr
        If p.ProcessName = App Then
          Exit Sub
        End If
      Next
      Dim Log As New System.Diagnostics.EventLog
      If Not System.Diagnostics.EventLog.SourceExists(App) Then
        System.Diagnostics.EventLog.CreateEventSource(App, "Application")
      End If
      Log.Source = App
      Log.WriteEntry("UniService cannot join the " & App & ". - " & App & " should be closed.")

      ' Once the program is gone, End terminates the whole service process.
      Me.Dispose()
      End
    Catch ex As Exception
    End Try
  End Sub
End Class
