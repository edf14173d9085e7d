' Drives the program's forms as a user would, on a thread of their own.
Friend Module Ui
    Friend Const KeyPath As String = "Software\GarteBex\iTunesWatcher"
    ' The dialogs answered in a test. Mono's finalizer of a form left undisposed lays it out on its
    ' own thread, which crashes the process beside a thread that draws, or at exit.
    Private ReadOnly dialogs As New List(Of Form)

    ' Runs a test on a new thread. My.Forms keeps one default instance of each form a thread,
    ' so every test gets the program's mainForm anew, as at a start.
    Friend Sub Run(ByVal body As Action(Of mainForm))
        Dim failure As Exception = Nothing
        Dim thread As New Threading.Thread(
            Sub()
                Dim main As mainForm = Nothing
                Try
                    main = My.MyProject.Forms.mainForm
                    body(main)
                Catch ex As Exception
                    failure = ex
                Finally
                    For Each open As Form In Application.OpenForms.Cast(Of Form).Concat(dialogs).ToList()
                        open.Dispose()
                    Next
                    dialogs.Clear()
                    If main IsNot Nothing Then main.status.Dispose()
                End Try
            End Sub)
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.Start()
        thread.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Friend Sub Save(ByVal name As String, ByVal value As String)
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyPath).SetValue(name, value)
    End Sub

    Friend Function NewFolder() As String
        Return IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    End Function

    ' A new folder, saved with the settle time as the settings to start with.
    Friend Function SavedFolder(ByVal settleTime As String) As String
        Dim folder As String = NewFolder()
        Save("autoDirectory", folder)
        Save("settleTime", settleTime)
        Return folder
    End Function

    ' Pumps the thread's messages until done holds or the seconds pass; returns done.
    Friend Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 15) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return done()
    End Function

    ' Answers each modal form whose type is named typeName (Mono's MessageBoxForm behind MsgBox,
    ' or one of the program's dialogs) as a user would: reply runs at each tick while the form is
    ' open, one reply at a time. Returns the forms answered.
    Friend Function Answer(ByVal typeName As String, ByVal reply As Action(Of Form)) As List(Of Form)
        Dim answered As New List(Of Form)
        Dim busy As Boolean = False
        Dim poll As New Timer With {.Interval = 100}
        AddHandler poll.Tick,
            Sub()
                If busy Then Return
                For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If open.GetType().Name = typeName AndAlso open.Visible Then
                        If Not answered.Contains(open) Then answered.Add(open) : dialogs.Add(open)
                        busy = True
                        reply(open)
                        busy = False
                    End If
                Next
            End Sub
        poll.Start()
        Return answered
    End Function

    Friend Function MessageBoxes() As List(Of Form)
        Return Answer("MessageBoxForm", Sub(box) box.DialogResult = DialogResult.OK)
    End Function

    Friend Function Log(ByVal main As mainForm) As List(Of String)
        Return main.status.lbStatus.Items.Cast(Of String).ToList()
    End Function

    ' Waits up to 15 s for line in the Status Log.
    Friend Sub ExpectLogged(ByVal main As mainForm, ByVal line As String)
        WaitFor(Function() Log(main).Contains(line))
        Assert.Contains(line, Log(main))
    End Sub
End Module

' xunit makes one instance a test: each starts with no saved settings.
Public MustInherit Class FreshSettingsTest
    Protected Sub New()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\GarteBex", False)
    End Sub
End Class
