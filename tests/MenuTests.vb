''' <summary>
''' Drives the program's menu commands on mainForm, with each test starting from settings that the
''' base class has cleared. The Preferences test answers the same dialog twice, and a flag decides
''' whether the reply presses Cancel or OK. After the first open, the saved folder and settle time
''' must be unchanged; after the second, they must be saved, the new settle time applied, and the
''' chosen folder watched. The other tests check that the Status Log dialog shows and clears the
''' log, that the help file lies beside the program assembly, and that Exit disposes the form and
''' hides the tray icon.
''' </summary>
Public Class MenuTests
    Inherits FreshSettingsTest

    <Fact>
    Public Sub PreferencesCancelChangesNothingAndOkSavesAndWatchesTheNewFolder()
        Dim folder As String = SavedFolder("5")
        IO.Directory.Delete(folder) 'the start watches no folder
        Dim chosen As String = NewFolder()
        Run(Sub(main)
                ' Any message box raised at the start is answered with OK, so its modal loop
                ' cannot stall the test.
                MessageBoxes()
                main.Show()
                ' The reply reads this flag every time the dialog opens, so setting it later turns
                ' only the second open into an OK.
                Dim pressOk As Boolean = False
                Dim prefs = Answer("Preferences",
                    Sub(dialog)
                        Dim p = CType(dialog, Preferences)
                        ' The dialog opens filled with the folder that main holds and the saved
                        ' settle time of 5.
                        Assert.Equal({main.autoDirectory, "5"}, {p.tbDirectory.Text, p.tbSettle.Text})
                        p.tbDirectory.Text = chosen
                        p.tbSettle.Text = "7"
                        If pressOk Then p.btnOk.PerformClick() Else p.btnCancel.PerformClick()
                    End Sub)
                main.cmnuPreferences.PerformClick()
                ' Cancel must leave the registry with the first folder and 5.
                Assert.Equal({folder, "5"}, {main.GetSetting("autoDirectory"), main.GetSetting("settleTime")})
                Assert.Equal(5, main.settleTime)
                pressOk = True
                main.cmnuPreferences.PerformClick()
                ' The answered list keeps only distinct forms, so a count of 2 shows that each
                ' open makes a new Preferences form.
                Assert.Equal(2, prefs.Count)
                Assert.Equal({chosen, "7"}, {main.GetSetting("autoDirectory"), main.GetSetting("settleTime")})
                Assert.Equal(7, main.settleTime)
                Assert.Equal("Watching " & chosen, Log(main).Last())
                ' A file added to the chosen folder shows that the watcher now follows that
                ' folder.
                IO.File.WriteAllText(IO.Path.Combine(chosen, "b.m4v"), "")
                ExpectLogged(main, "b.m4v was added.")
            End Sub)
    End Sub

    <Fact>
    Public Sub StatusLogShowsTheMessagesAndClearEmptiesIt()
        Dim folder As String = SavedFolder("5")
        Run(Sub(main)
                main.Show()
                Dim shown As New List(Of String)
                Answer("StatusLog",
                    Sub(log)
                        shown.AddRange(main.status.lbStatus.Items.Cast(Of String))
                        main.status.btnClear.PerformClick()
                        log.Close()
                    End Sub)
                main.cmnuStatusLog.PerformClick()
                Assert.Equal({"Watching " & folder}, shown)
                Assert.Empty(Log(main))
            End Sub)
    End Sub

    <Fact>
    Public Sub HelpFileLiesBesideTheProgram()
        Run(Sub(main)
                MessageBoxes() 'Mono's Help.ShowHelp tells in a box that it has no viewer
                main.HelpToolStripMenuItem.PerformClick()
                Dim programFolder As String = IO.Path.GetDirectoryName(GetType(mainForm).Assembly.Location)
                Assert.True(IO.File.Exists(IO.Path.Combine(programFolder, "iTunesWatcher.chm")))
            End Sub)
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgramAndTakesTheTrayIconAway()
        SavedFolder("5")
        Run(Sub(main)
                main.Show()
                main.cmnuExit.PerformClick()
                Assert.True(main.IsDisposed)
                Assert.False(main.niWatcher.Visible)
            End Sub)
    End Sub
End Class
