''' <summary>
''' Installs a chosen executable as a Windows service through sc.exe and can uninstall it again.
''' Browsing for an executable sets installPath to that file's folder and proposes a name from
''' NextRegKey. Creating the service copies UniService.exe there under that name, writes an encoded
''' wsTM.ini, records the path in the registry and runs sc create, after which Timer1 adds the
''' description and may start the service. Removal runs sc stop, then StopServiceDelay deletes the
''' service, its files and its registry key. Every command goes through Label1.Text, which
''' executeCommand runs, so each step must set Label1 before calling it.
''' </summary>
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Global variables and code"

    ''' <summary>
    ''' Folder ending in a separator. It is set by the browse handler and overwritten by DelFiles,
    ''' and while it is empty Button1 does nothing.
    ''' </summary>
    Dim installPath As String = String.Empty
    ''' <summary>
    ''' Lowest free registry key number, between 1 and 100, found by LoadInstalledServices. It is
    ''' used both as the key and in the default service name.
    ''' </summary>
    Dim NextRegKey As Integer = 0
    ''' <summary>
    ''' Grid row captured when a stop is issued, so the delayed deletion acts on that row; -1 means
    ''' none.
    ''' </summary>
    Dim RowToStop As Integer = -1

    Shared Sub Main()
        Application.Run(New frmMain)
    End Sub

#End Region

#Region "Button2 click"
    ''' <summary>
    ''' Column 0 of the selected row is the service name to stop.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim SfnToStop As String
        If DataTable1.Rows.Count > 0 AndAlso DataGrid1.CurrentRowIndex > -1 Then
            SfnToStop = CType(DataTable1.Rows(DataGrid1.CurrentRowIndex).Item(0), String)
            If MessageBox.Show("Do you want to remove " & SfnToStop & " from this computer?", Me.Text, _
             MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' executeCommand runs whatever Label1 holds, so the text must be set before the
                ' call.
                Label1.Text = "sc.exe stop " & Chr(34) & SfnToStop & Chr(34)
                executeCommand()
                RowToStop = DataGrid1.CurrentRowIndex
                ' Deletion is deferred to StopServiceDelay, which waits until the progress bar
                ' fills so the service has time to stop.
                StopServiceDelay.Enabled = True
            End If
        End If
    End Sub
#End Region

#Region "Delete files"

    ''' <summary>
    ''' filePath is a stored path without ".exe". Scanning backwards for the last separator gives
    ''' the folder, e.g. "C:\Apps\UniService_1" sets installPath to "C:\Apps\" and deletes
    ''' UniService_1.exe and wsTM.ini there. If there is no separator, installPath keeps its old
    ''' value. A failing first Kill skips the second.
    ''' </summary>
    Private Sub DelFiles(ByVal filePath As String)
        Try
            Dim ln As Integer
            For ln = Len(filePath) To 1 Step -1
                If Mid(filePath, ln, 1) = "\" Or Mid(filePath, ln, 1) = "/" Then
                    installPath = Strings.Left(filePath, ln)
                    Exit For
                End If
            Next ln
            Kill(filePath & ".exe")
            Kill(installPath & "wsTM.ini")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

#Region "Execute DOS commands"

    ''' <summary>
    ''' Shell with Wait True blocks until the hidden command exits, so consecutive sc calls run
    ''' strictly in order.
    ''' </summary>
    Private Sub executeCommand()
        Shell(Label1.Text, AppWinStyle.Hide, True)
    End Sub

#End Region

#Region "FileExist"
    ''' <summary>
    ''' The result starts True and only a failing FileOpen (the file is absent or unreadable) turns
    ''' it False. File number 1 is shared with iniExist and FileKopija, so it is closed before
    ''' returning.
    ''' </summary>
    Public Function FileExist() As Boolean

        Try
            FileExist = True
            FileOpen(1, installPath & Label6.Text & ".exe", OpenMode.Input)
            FileClose(1)
        Catch ex As Exception
            FileExist = False
        End Try
    End Function

#End Region

#Region "iniExist"
    ''' <summary>
    ''' Same probe for wsTM.ini. Because the ini name is fixed, a folder can hold only one service.
    ''' </summary>
    Public Function iniExist() As Boolean

        Try
            iniExist = True
            FileOpen(1, installPath & "wsTM.ini", OpenMode.Input)
            FileClose(1)
        Catch ex As Exception
            iniExist = False
        End Try
    End Function

#End Region

#Region "EXE App PATH"

    ''' <summary>
    ''' FileKopija appends a file name directly to this value, so it relies on the path ending in a
    ''' separator.
    ''' </summary>
    Function App_Path() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory
    End Function

#End Region

#Region "copy exe file and create ini"
    ''' <summary>
    ''' Returns True only if both the copy and the ini write succeed. A failure after the copy
    ''' leaves the copied exe in place.
    ''' </summary>
    Public Function FileKopija() As Boolean
        Dim Linija As String
        Dim notice As String = "This file was auto-created by Service Installer." & vbCrLf & _
            "Please do not modify or delete this file. That may causes unexpected behaviors and crashes the service." _
            & vbCrLf & _
            "Please follow the procedure if you want to remove this service." & vbCrLf & _
            "For any question or support, please contact support@vendor.example."

        Try
            FileKopija = False
            FileCopy(App_Path() & "UniService.exe", installPath & Label6.Text & ".exe")
            ' With Label5 "C:\Apps\tool.exe" and the trackbar at 5, the line is
            ' "C:\Apps\tool.exe:,:5" before encoding.
            Linija = Label5.Text & ":,:" & CStr(TrackBar1.Value)
            FileOpen(1, installPath & "wsTM.ini", OpenMode.Output)
            Print(1, encryptedString(Linija) & vbCrLf & vbCrLf & notice)
            FileClose(1)
            FileKopija = True
        Catch ex As Exception
            FileKopija = False
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

#End Region

#Region "Click on Create Service button"

    ''' <summary>
    ''' An empty service name does nothing. The checks run in order: the exe copy must not exist,
    ''' then the ini must not exist, then the copy is made. The registry entry is saved before sc
    ''' create runs, whatever sc reports.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Label6.Text = String.Empty Then
        ElseIf installPath <> String.Empty Then
            If FileExist() = False Then
                If iniExist() = False Then
                    If FileKopija() = True Then
                        SaveSetting("VELDAZO Service Installer", "Installed Services", CStr(NextRegKey), installPath & Label6.Text)
                        ' Four branches: CheckBox1 adds "start= auto", CheckBox3 adds "type= own
                        ' type= interact", and neither gives a plain create. sc.exe needs the
                        ' space after each "=".
                        If CheckBox1.Checked = True And CheckBox3.Checked = True Then
                            Label1.Text = "sc.exe create " & Chr(34) & Label6.Text & Chr(34) & " binPath= " & Chr(34) & installPath & Label6.Text & ".exe" & Chr(34) & " type= own type= interact start= auto"
                            executeCommand()
                            ' Describing and starting the service wait until Timer1 has filled the
                            ' progress bar.
                            Timer1.Enabled = True
                        ElseIf CheckBox1.Checked = True And CheckBox3.Checked = False Then
                            Label1.Text = "sc.exe create " & Chr(34) & Label6.Text & Chr(34) & " binPath= " & Chr(34) & installPath & Label6.Text & ".exe" & Chr(34) & " start= auto"
                            executeCommand()
                            Timer1.Enabled = True
                        ElseIf CheckBox1.Checked = False And CheckBox3.Checked = True Then
                            Label1.Text = "sc.exe create " & Chr(34) & Label6.Text & Chr(34) & " binPath= " & Chr(34) & installPath & Label6.Text & ".exe" & Chr(34) & " type= own type= interact"
                            executeCommand()
                            Timer1.Enabled = True
                        Else
                            Label1.Text = "sc.exe create " & Chr(34) & Label6.Text & Chr(34) & " binPath= " & Chr(34) & installPath & Label6.Text & ".exe" & Chr(34)
                            executeCommand()
                            Timer1.Enabled = True
                        End If
                    End If
                Else
                    MessageBox.Show("wsTM.ini file already exists in destination’s folder." & vbCrLf & "Can’t create two services in the same directory.", Me.Text, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show(Label6.Text & ".exe file already exists in destination’s folder." & vbCrLf & "Can’t create services. Rename the service name.", Me.Text, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

#End Region

#Region "Timer tick event"

    ''' <summary>
    ''' Each tick advances the bar by one. When it is full, the timer stops, the description is set,
    ''' the service is started if CheckBox2 is ticked, the list is reloaded, and End terminates the
    ''' application.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim description As String
        If ProgressBar1.Value < ProgressBar1.Maximum Then
            ProgressBar1.Value += 1
        Else
            Timer1.Enabled = False
            ' Double quotes become apostrophes so the text cannot close the quoted sc argument,
            ' e.g. He said "hi" becomes He said 'hi'.
            description = TextBox1.Text.Replace(ControlChars.Quote, "'"c) & vbCrLf & "Service created using VELDAZO UniService Installer."
            Label1.Text = "sc.exe description " & Chr(34) & Label6.Text & Chr(34) & " " & Chr(34) & description & Chr(34)
            executeCommand()
            If CheckBox2.Checked = True Then
                Label1.Text = "sc.exe start " & Chr(34) & Label6.Text & Chr(34)
                executeCommand()
            End If
            LoadInstalledServices()
            MessageBox.Show("Service successfully installed.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End
        End If
    End Sub

#End Region

#Region "Form load"

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " " & System.Windows.Forms.Application.ProductVersion & "  DEMO VERSION"

        LoadInstalledServices()
    End Sub

#End Region

#Region "Load data from registry to Datagrid"

    ''' <summary>
    ''' Column layout: 0 name, 1 placeholder description, 2 full path without ".exe", 3 registry key
    ''' index. Button2 and StopServiceDelay read rows by these positions.
    ''' </summary>
    Private Sub CreateNewDataRow(ByVal SName As String, ByVal SDesc As String, ByVal SFullPath As String, ByVal _
        Index As Integer)
        Dim newRow As DataRow
        Dim myTable As DataTable
        myTable = DataSet1.Tables(0)
        newRow = myTable.NewRow
        newRow(0) = SName
        newRow(1) = SDesc
        newRow(2) = SFullPath
        newRow(3) = Index
        myTable.Rows.Add(newRow)
    End Sub

    ''' <summary>
    ''' Reads keys 1 to 100 and adds a row for each non-empty one. The lowest empty key becomes
    ''' NextRegKey, e.g. keys 1 and 3 set gives 2. If all 100 are set, it falls back to 1.
    ''' </summary>
    Private Sub LoadInstalledServices()
        Dim savedPath As String = String.Empty
        Dim serviceName As String = String.Empty
        Dim keyIndex As Integer
        Dim charPos As Integer
        NextRegKey = 0
        ' Empties every table in the dataset so reloading does not duplicate rows.
        DataSet1.Clear()
        For keyIndex = 1 To 100
            savedPath = GetSetting("VELDAZO Service Installer", "Installed Services", CStr(keyIndex))
            If savedPath <> String.Empty Then
                ' The service name is the text after the last separator, e.g.
                ' "C:\Apps\UniService_2" gives "UniService_2".
                For charPos = Len(savedPath) To 1 Step -1
                    If Mid(savedPath, charPos, 1) = "\" Or Mid(savedPath, charPos, 1) = "/" Then
                        serviceName = Strings.Right(savedPath, Len(savedPath) - charPos)
                        Exit For
                    End If
                Next charPos
                CreateNewDataRow(serviceName, "Test", savedPath, keyIndex)
            Else
                If NextRegKey = 0 Then
                    NextRegKey = keyIndex
                End If
            End If
        Next keyIndex
        If NextRegKey = 0 Then
            NextRegKey = 1
        End If
        ' On Mono the grid shows the rows added here only once its list is refreshed.
        CType(BindingContext(DataTable1), CurrencyManager).Refresh()
    End Sub

#End Region

#Region "TextBox Description GotFocus"

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        ' Clears the placeholder only if it still matches the text set by the browse handler
        ' exactly.
        If TextBox1.Text = "Please enter description of this service." Then TextBox1.Text = String.Empty
    End Sub

#End Region

#Region "Browse EXE file"

    ''' <summary>
    ''' If any installed service is listed, the handler shows a message and ends the application.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If DataTable1.Rows.Count > 0 Then
            MessageBox.Show("Sorry. You can install only one service with the demo version.", Me.Text, _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End
        End If
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName <> String.Empty Then
            ' The extension test compares only the last three characters, case-insensitively.
            If Strings.Right(OpenFileDialog1.FileName, 3).ToLower = "exe" Then
                Label5.Text = OpenFileDialog1.FileName
                ' Using NextRegKey makes the default name match the registry key Button1 will
                ' write.
                Label6.Text = "UniService_" & CStr(NextRegKey)
                CheckBox1.Checked = True
                CheckBox2.Checked = True
                TextBox1.Text = "Please enter description of this service."
                GroupBox1.Enabled = True

                Dim ln As Integer
                ' The service copy is placed in the same folder as the chosen executable.
                For ln = Len(Label5.Text) To 1 Step -1
                    If Mid(Label5.Text, ln, 1) = "\" Or Mid(Label5.Text, ln, 1) = "/" Then
                        installPath = Strings.Left(Label5.Text, ln)
                        Exit For
                    End If
                Next ln
            Else
                MessageBox.Show("This file is not executable!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

#End Region

#Region "Normal string encrypt function"

    ''' <summary>
    ''' Reads 7-character blocks and takes characters 2 to 4 as three times the character code, e.g.
    ''' "?195???" gives 195 / 3 = 65, "A". Any block that does not convert makes the whole result
    ''' empty.
    ''' </summary>
    Function decryptedString(ByVal kodirano As String) As String
        Dim sDECRYPT As String = String.Empty
        Dim i As Integer
        Dim deo As String
        Try
            For i = 1 To Len(kodirano) Step 7
                deo = Mid(kodirano, i + 1, 3)
                sDECRYPT = sDECRYPT & Chr(CInt(deo) / 3)
            Next i
        Catch ex As Exception
            sDECRYPT = String.Empty
        End Try
        Return sDECRYPT
    End Function

    ''' <summary>
    ''' On Error Resume Next makes any failing statement be skipped rather than stop the loop. Each
    ''' character yields one digit, three code digits and a filler taken from the end of a Rnd
    ''' value, with "." replaced by "8" and short fillers padded with zeros.
    ''' </summary>
    Function encryptedString(ByVal strIn As String) As String
        Dim originalString As String
        Dim i, lngth As Integer
        Dim charPos As Integer
        Dim filler As String
        encryptedString = String.Empty
        On Error Resume Next
        For charPos = 1 To Len(strIn)
            originalString = Mid(strIn, charPos, 1)
            filler = Replace(Strings.Right(CStr(Rnd(1)), 3), ".", "8")
            lngth = Len(filler)
            If lngth < 3 Then
                For i = lngth To 3
                    filler = filler & "0"
                Next i
            ElseIf lngth > 3 Then
                filler = Mid(filler, 1, 3)
            End If
            ' One random digit, then the character code times 3 padded to three digits, then the
            ' filler digits. For example, "A" (65) becomes "?195???". decryptedString depends
            ' on this layout.
            encryptedString = encryptedString & Strings.Right(CStr(Rnd(1)), 1) & Format(Asc(originalString) * 3, "000") & filler
        Next charPos
    End Function

#End Region

#Region "StopServiceDelay_Tick"

    ''' <summary>
    ''' Uses the same progress-bar wait as Timer1.
    ''' </summary>
    Private Sub StopServiceDelay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopServiceDelay.Tick
        Dim SfnToStop As String
        If ProgressBar1.Value < ProgressBar1.Maximum Then
            ProgressBar1.Value += 1
        Else
            StopServiceDelay.Enabled = False
            ' The deletion acts on the row that was stopped, whatever row is selected now.
            If DataTable1.Rows.Count > 0 AndAlso RowToStop > -1 Then
                ' Name, path and key are all read from RowToStop before LoadInstalledServices
                ' rebuilds the table and changes the row indices.
                SfnToStop = CType(DataTable1.Rows(RowToStop).Item(0), String)
                Label1.Text = "sc.exe delete " & Chr(34) & SfnToStop & Chr(34)
                executeCommand()
                DelFiles(CType(DataTable1.Rows(RowToStop).Item(2), String))
                DeleteSetting("VELDAZO Service Installer", "Installed Services", CType(DataTable1.Rows(RowToStop).Item(3), String))
                LoadInstalledServices()
                MessageBox.Show("Service successfully Uninstalled.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Resetting the bar lets the next removal wait a full cycle again.
                ProgressBar1.Value = 0
            End If
        End If
    End Sub
#End Region

#Region "ToolbarButton click event"
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            ' Actions are chosen by the button's image index: 0 exits, 1 opens the help document
            ' through its file association, 2 shows a notice, and 3 opens the product page. Any
            ' exception, such as a missing document, is shown as a warning.
            Select Case e.Button.ImageIndex
                Case 0
                    End
                Case 1
                    Process.Start("UniService Installer.doc")
                Case 2
                    MessageBox.Show("Updates are disabled in the demo version.", Me.Text, MessageBoxButtons.OK, _
                    MessageBoxIcon.Information)
                Case 3
                    Process.Start("http://www.vendor.example/UniService.html")
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
#End Region

End Class
