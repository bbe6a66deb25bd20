' STAND-IN for the Windows Service Control Manager's command line (sc.exe), so that the installer
' can run on Mono. It serves only the calls the installer makes: create, description, start, stop
' and delete. Each service is a folder of records under SC_SERVICES_DIR (default ~/.sc-services);
' the service itself is hosted by Mono's mono-service.
Module ServiceControl

    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 Then Return Fail("Usage: sc.exe create|description|start|stop|delete NAME [options]", 1639)
        Dim root As String = Environment.GetEnvironmentVariable("SC_SERVICES_DIR")
        If root = String.Empty Then root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".sc-services")
        Dim serviceDir As String = Path.Combine(root, args(1))
        Dim lockFile As String = Path.Combine(serviceDir, "lock")
        If args(0).ToLower = "create" Then
            If Directory.Exists(serviceDir) Then Return Fail("[SC] CreateService FAILED 1073: The specified service already exists.", 1073)
            Directory.CreateDirectory(serviceDir)
            ' Options come as "key= value" pairs; "type= own type= interact" leaves "interact".
            For i As Integer = 2 To args.Length - 2 Step 2
                File.WriteAllText(Path.Combine(serviceDir, args(i).TrimEnd("="c).ToLower), args(i + 1))
            Next
            Console.WriteLine("[SC] CreateService SUCCESS")
            Return 0
        End If
        If Not Directory.Exists(serviceDir) Then Return Fail("[SC] OpenService FAILED 1060: The specified service does not exist as an installed service.", 1060)
        Select Case args(0).ToLower
            Case "description"
                File.WriteAllText(Path.Combine(serviceDir, "description"), args(2))
            Case "start"
                If RunningHost(lockFile) IsNot Nothing Then Return Fail("[SC] StartService FAILED 1056: An instance of the service is already running.", 1056)
                Dim binPath As String = File.ReadAllText(Path.Combine(serviceDir, "binpath"))
                Dim host As New ProcessStartInfo("mono-service", "-l:" & lockFile & " -d:" & Path.GetDirectoryName(binPath) & " " & binPath)
                host.UseShellExecute = False
                host.EnvironmentVariables("MONO_IOMAP") = "all"
                ' Only a service created with "type= interact" may use the desktop.
                Dim typePath As String = Path.Combine(serviceDir, "type")
                If Not (File.Exists(typePath) AndAlso File.ReadAllText(typePath) = "interact") Then host.EnvironmentVariables.Remove("DISPLAY")
                Process.Start(host).WaitForExit()
            Case "stop"
                Dim host As Process = RunningHost(lockFile)
                If host Is Nothing Then Return Fail("[SC] ControlService FAILED 1062: The service has not been started.", 1062)
                ' SIGTERM makes mono-service run the service's OnStop.
                Process.Start("kill", "-TERM " & host.Id).WaitForExit()
                host.WaitForExit(30000)
            Case "delete"
                Directory.Delete(serviceDir, True)
            Case Else
                Return Fail("[SC] Unknown command: " & args(0), 1639)
        End Select
        Console.WriteLine("[SC] " & args(0) & " " & args(1) & " SUCCESS")
        Return 0
    End Function

    ''' <summary>The mono-service process named in the lock file, or Nothing once it has ended (a stale lock is removed).</summary>
    Private Function RunningHost(ByVal lockFile As String) As Process
        If Not File.Exists(lockFile) Then Return Nothing
        Try
            Return Process.GetProcessById(CInt(File.ReadAllText(lockFile).Trim))
        Catch ex As ArgumentException
            File.Delete(lockFile)
            Return Nothing
        End Try
    End Function

    Private Function Fail(ByVal message As String, ByVal code As Integer) As Integer
        Console.Error.WriteLine(message)
        Return code
    End Function

End Module
