''' <summary>
''' Checks how mainForm reacts to changes in the folder it watches, with each test saving the folder
''' and settle time before the start. Adds and deletes are logged by file name, and a delete starts
''' tmrSettle with the settle time in milliseconds. When the timer finds the folder empty apart from
''' THUMBS.DB, it logs that a sync command was sent if a window titled iTunes exists. Otherwise it
''' logs and shows a box saying iTunes was not found. Long log lines go whole to the Status Log,
''' while the tray text takes their first 63 characters.
''' </summary>
Public Class WatchTests
    Inherits FreshSettingsTest

    <Fact>
    Public Sub AddsAndDeletesAreLoggedAndADeleteStartsTheSettleTimer()
        Dim folder As String = SavedFolder("30")
        Run(Sub(main)
                main.Show()
                Dim file As String = IO.Path.Combine(folder, "a.m4v")
                IO.File.WriteAllText(file, "")
                ExpectLogged(main, "a.m4v was added.")
                Assert.False(main.tmrSettle.Enabled)
                IO.File.Delete(file)
                ExpectLogged(main, "a.m4v was deleted.")
                Assert.True(WaitFor(Function() main.tmrSettle.Enabled))
                ' A saved 30 seconds becomes 30000 ms on the timer.
                Assert.Equal(30000, main.tmrSettle.Interval)
            End Sub)
    End Sub

    <Fact>
    Public Sub ALongMessageIsLoggedWholeAndTheTrayShowsItsStart()
        Dim folder As String = SavedFolder("30")
        Run(Sub(main)
                main.Show()
                ' A 70-character stem plus ".m4v" and " was added." makes an 85-character line,
                ' longer than the 63 characters the tray shows.
                Dim name As String = New String("x"c, 70) & ".m4v"
                IO.File.WriteAllText(IO.Path.Combine(folder, name), "")
                ExpectLogged(main, name & " was added.")
                Assert.Equal((name & " was added.").Substring(0, 63), main.niWatcher.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptyFolderSyncsTheITunesWindow()
        Dim folder As String = SavedFolder("1")
        ' The window of another program stands for iTunes, as xmessage does in the README.
        Dim iTunes As Process = Process.Start("xmessage", "-title iTunes stand-in")
        Run(Sub(main)
                ' xmessage takes only "iTunes" as its title, so FindWindowA finds it by exact
                ' title; waiting here avoids racing the process start.
                Assert.True(WaitFor(Function() main.FindWindowA(Nothing, "iTunes") <> IntPtr.Zero))
                main.Show()
                Dim file As String = IO.Path.Combine(folder, "a.m4v")
                IO.File.WriteAllText(file, "")
                IO.File.Delete(file)
                ' With a settle time of 1, the delete empties the folder, and the timer's tick
                ' finds the window and turns itself off.
                ExpectLogged(main, "Sync command sent to Apple TV")
                Assert.False(main.tmrSettle.Enabled)
            End Sub)
        ' Run joins its thread, so the window is no longer needed here.
        iTunes.Kill()
    End Sub

    <Fact>
    Public Sub TheTimerWaitsWhileFilesRemainAndThumbsDbAloneCountsAsEmpty()
        Dim folder As String = SavedFolder("1")
        ' THUMBS.DB stays in the folder to the end, so the final attempt shows that it is not
        ' counted as a remaining file.
        IO.File.WriteAllText(IO.Path.Combine(folder, "THUMBS.DB"), "")
        IO.File.WriteAllText(IO.Path.Combine(folder, "a.m4v"), "")
        IO.File.WriteAllText(IO.Path.Combine(folder, "b.m4v"), "")
        Run(Sub(main)
                Dim boxes = MessageBoxes()
                main.Show()
                IO.File.Delete(IO.Path.Combine(folder, "b.m4v"))
                ExpectLogged(main, "b.m4v was deleted.")
                ' Three seconds span several one-second ticks; while a.m4v remains, the timer
                ' stays on and logs nothing more.
                WaitFor(Function() False, 3)
                Assert.True(main.tmrSettle.Enabled)
                Assert.Equal("b.m4v was deleted.", Log(main).Last())
                IO.File.Delete(IO.Path.Combine(folder, "a.m4v"))
                ' No iTunes window exists in this test, so once a.m4v is gone the attempt fails
                ' and one message box follows.
                ExpectLogged(main, "Could not find iTunes.  Apple TV not synced.")
                Assert.True(WaitFor(Function() boxes.Count = 1))
            End Sub)
    End Sub
End Class
