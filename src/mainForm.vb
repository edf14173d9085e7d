Option Compare Text
Imports Microsoft.Win32

Public Class mainForm
    Inherits System.Windows.Forms.Form
    Friend RegistryRoot As RegistryKey
    Dim WithEvents autoFolder As New IO.FileSystemWatcher()
    Friend autoDirectory As String
    Friend Declare Function FindWindowA Lib "user32.dll" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Friend Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hwnd As IntPtr) As Boolean
    Friend Declare Function ShowWindow Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    Friend Declare Function BringWindowToTop Lib "user32.dll" (ByVal hwnd As IntPtr) As Boolean
    Friend settleTime As Integer = 60
    Friend status As New StatusLog
    ''' <summary>
    ''' Reads the saved settings at startup. An empty directory setting opens the preferences dialog
    ''' first, so a choice made there can fill autoDirectory before the existence check. A directory
    ''' that doesn't exist is cleared, which leaves the watcher off.
    ''' </summary>
    Private Sub mainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Get auto directory, if set
        autoDirectory = GetSetting("autoDirectory")
        If autoDirectory = "" Then
            ' Passing Nothing works because the handler never reads sender or e.
            cmnuPreferences_Click(Nothing, Nothing)
        End If
        If Not IO.Directory.Exists(autoDirectory) Then
            MsgBox("Directory " & autoDirectory & " does not exist.  Set directory in preferences.")
            autoDirectory = ""
        End If

        'Get settle time, if set
        Dim strSettleTime As String = GetSetting("settleTime")
        ' Any value IsNumeric rejects, including a missing one, keeps the field's initial 60.
        If IsNumeric(strSettleTime) Then
            settleTime = CInt(strSettleTime)
        Else
            MsgBox("Bad settleTime value in registry, default of 60 seconds used.")
        End If

        'If an auto directory is set, turn on the auto watcher (its Created and Deleted events are handled below)
        If autoDirectory <> "" Then
            autoFolder.Path = autoDirectory
            autoFolder.EnableRaisingEvents = True
            AddLBItem("Watching " & autoDirectory)
        Else
            AddLBItem("No folder set to watch")
        End If
    End Sub
    Delegate Sub AddLBCallback(ByVal s As String)

    ''' <summary>
    ''' Watcher events arrive on a worker thread, so the call re-invokes itself on the UI thread,
    ''' where InvokeRequired is False and the list box can be touched. Invoke blocks until that run
    ''' finishes.
    ''' </summary>
    Friend Sub AddLBItem(ByVal s As String)
        If Me.InvokeRequired Then
            Dim d As New AddLBCallback(AddressOf AddLBItem)
            Me.Invoke(d, New Object() {s})
        Else
            Me.status.lbStatus.Items.Add(s)
            ' Strings.Left returns shorter strings unchanged and cuts longer ones to 63
            ' characters.
            Me.niWatcher.Text = Strings.Left(s, 63) 'A tray tooltip must be shorter than 64 characters
        End If
    End Sub
    Delegate Sub MyMsgboxCallback(ByVal s As String)

    ''' <summary>
    ''' Same marshalling pattern as AddLBItem, so the message box is owned by the UI thread.
    ''' </summary>
    Friend Sub MyMsgbox(ByVal s As String)
        If Me.InvokeRequired Then
            Dim d As New MyMsgboxCallback(AddressOf MyMsgbox)
            Me.Invoke(d, New Object() {s})
        Else
            MsgBox(s)
        End If
    End Sub
    Delegate Sub StartTimerCallback()

    ''' <summary>
    ''' Each deletion restarts the countdown. For example, with settleTime 60, deletions 10 seconds
    ''' apart sync only 60 seconds after the last one.
    ''' </summary>
    Friend Sub StartTimer()
        If Me.InvokeRequired Then
            Dim d As New StartTimerCallback(AddressOf StartTimer)
            Me.Invoke(d, New Object() {})
        Else
            ' Tag records the timer's state as "running" here or "stopped" in StopTimer. It starts
            ' as Nothing, before any deletion.
            If Not Me.tmrSettle.Tag Is Nothing Then
                If Me.tmrSettle.Tag.ToString = "running" Then
                    Me.tmrSettle.Stop()
                End If
            End If

            ' The interval is set on every call, so a settle time changed in preferences applies
            ' from the next deletion.
            Me.tmrSettle.Interval = settleTime * 1000
            Me.tmrSettle.Start()
            Me.tmrSettle.Tag = "running"
        End If
    End Sub
    Delegate Sub StopTimerCallback()

    ''' <summary>
    ''' Runs from the timer's Tick. While the folder still holds files, the timer stays on, so the
    ''' check repeats every interval until the folder settles.
    ''' </summary>
    Friend Sub StopTimer()
        If Me.InvokeRequired Then
            Dim d As New StopTimerCallback(AddressOf StopTimer)
            Me.Invoke(d, New Object() {})
        Else
            'Check to see if any files or other than thumbs are in the temp directory.  If so, start the timer again.
            If CheckDir() = False Then
                Me.tmrSettle.Start()
                Exit Sub
            End If

            Me.tmrSettle.Stop()
            Me.tmrSettle.Tag = "stopped"

            ' The sync runs only after Tag is set to "stopped", so a later deletion starts a fresh
            ' countdown.
            SyncAppleTV()
        End If
    End Sub
    ''' <summary>
    ''' True when the folder is empty or holds only thumbs.db. False when other files remain or
    ''' listing fails, which StopTimer treats as not settled yet.
    ''' </summary>
    Friend Function CheckDir() As Boolean
        'Get the number of files in the tmp directory

        Try
            Dim numFiles As Integer = IO.Directory.GetFiles(autoDirectory).Count
            Select Case numFiles
                Case 0 : Return True
                Case 1 'Only thumbs.db exists, so all files have been copied.
                    ' The listing is read a second time, and its count can differ from the first
                    ' read.
                    Dim tName() As String = IO.Directory.GetFiles(autoDirectory)
                    If tName.Count <> 1 Then Exit Select 'just to make sure we don't error below.
                    ' GetFiles returns paths joined to the given directory, so the full path is
                    ' compared. Option Compare Text makes the match ignore case, so Thumbs.db also
                    ' counts.
                    If tName(0) = IO.Path.Combine(autoDirectory, "thumbs.db") Then Return True
                    Return False
                Case Else : Return False
            End Select

        Catch ex As Exception
            AddLBItem("Failed attempting to get the number of files in " & autoDirectory & ".  Error = " & ex.Message & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Additions are only logged and never start the timer.
    ''' </summary>
    Friend Sub FileAdded(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs) Handles autoFolder.Created
        AddLBItem(e.Name & " was added.")
    End Sub

    Friend Sub FileDeleted(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs) Handles autoFolder.Deleted
        AddLBItem(e.Name & " was deleted.")
        StartTimer()
    End Sub
    Private Sub tmrSettle_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSettle.Tick
        StopTimer()
    End Sub
    ''' <summary>
    ''' Finds a top-level window by its exact title, restores it, brings it forward, then types
    ''' keystrokes into it. It runs on the UI thread, so the two sleeps freeze the form for about
    ''' two seconds.
    ''' </summary>
    Friend Sub SyncAppleTV()
        Dim hwnd As IntPtr
        'Bring iTunes into the foreground
        hwnd = FindWindowA(Nothing, "iTunes")
        If hwnd = IntPtr.Zero Then
            AddLBItem("Could not find iTunes.  Apple TV not synced.")
            MyMsgbox("Could not find iTunes.  Apple TV not synced.")
            Exit Sub
        End If

        ' 9 is SW_RESTORE, which un-minimizes the window. The pauses give the window time to
        ' activate so the keys don't reach another window.
        ShowWindow(hwnd, 9)
        System.Threading.Thread.Sleep(1000)
        SetForegroundWindow(hwnd)
        System.Threading.Thread.Sleep(1000)

        'Send the sync command
        SendKeys.SendWait("%f")
        SendKeys.SendWait("y")
        AddLBItem("Sync command sent to Apple TV")
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        Help.ShowHelp(Me, "iTunesWatcher.chm")
    End Sub

    Private Sub cmnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuExit.Click
        ' The tray icon is hidden before closing so it doesn't linger in the notification area.
        niWatcher.Visible = False
        Me.Close()
    End Sub
    Private Sub cmnuPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuPreferences.Click
        Dim prefDialog As New Preferences
        ' Settings are saved and the watcher re-pointed only on OK. Cancel changes nothing.
        If prefDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            autoDirectory = prefDialog.tbDirectory.Text
            SaveSetting("autoDirectory", autoDirectory)
            settleTime = CInt(prefDialog.tbSettle.Text)
            SaveSetting("settleTime", settleTime.ToString)
            autoFolder.Path = autoDirectory
            autoFolder.EnableRaisingEvents = True
            AddLBItem("Watching " & autoDirectory)
        End If
    End Sub

    Private Sub cmnuStatusLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuStatusLog.Click
        ' The log is shown modally. AddLBItem fills its list box whether or not it is visible.
        status.ShowDialog()
    End Sub

    ''' <summary>
    ''' Tries in order: the current user's key, the local machine key with the requested access,
    ''' that key read-only on a SecurityException, and finally a new key under the current user. The
    ''' result is cached, so needWrite matters only on the first call.
    ''' </summary>
    Friend Function CheckRegistryRoot(Optional ByVal needWrite As Boolean = True) As RegistryKey
        If RegistryRoot Is Nothing Then 'Haven't opened a key yet
            Dim rroot As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
            rroot = rroot.OpenSubKey("Software\GarteBex\iTunesWatcher", needWrite)
            If rroot Is Nothing Then 'Cannot open the registry, program not run as this user, check if installed
                rroot = Microsoft.Win32.Registry.LocalMachine
                Try
                    rroot = rroot.OpenSubKey("Software\GarteBex\iTunesWatcher", needWrite)
                Catch ex As Security.SecurityException 'Only an administrator may write the machine's key; others read it
                    rroot = rroot.OpenSubKey("Software\GarteBex\iTunesWatcher", False)
                End Try
                If rroot Is Nothing Then
                    ' CreateSubKey opens the new key writable.
                    rroot = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\GarteBex\iTunesWatcher")
                End If
            End If
            ' The cached key is returned to every later caller, whatever needWrite they pass.
            RegistryRoot = rroot
            Return rroot
        Else
            Return RegistryRoot
        End If
    End Function
    Friend Function GetSetting(ByVal valuename As String) As String
        ' A missing value returns the "" default instead of Nothing.
        Return CStr(CheckRegistryRoot().GetValue(valuename, ""))
    End Function

    Friend Sub SaveSetting(ByVal valuename As String, ByVal value As String)
        CheckRegistryRoot().SetValue(valuename, value)
    End Sub

End Class
