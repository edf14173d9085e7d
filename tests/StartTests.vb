''' <summary>
''' Checks what the program does at a start, using registry settings that each test saves before Run
''' creates mainForm. With a valid folder and settle time, it logs and shows in the tray that it
''' watches the folder, with no message box. With a missing folder and a non-numeric settle time, it
''' shows two boxes, logs that no folder is set, and uses 60 seconds. With no settings at all,
''' Preferences stays open until both values pass.
''' </summary>
Public Class StartTests
    Inherits FreshSettingsTest

    <Fact>
    Public Sub StartWatchesTheSavedFolder()
        Dim folder As String = SavedFolder("5")
        Run(Sub(main)
                Dim boxes = MessageBoxes()
                main.Show()
                Assert.Equal({"Watching " & folder}, Log(main))
                Assert.Equal("Watching " & folder, main.niWatcher.Text)
                Assert.Equal(5, main.settleTime)
                Assert.Empty(boxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub StartWithAMissingFolderAndABadSettleTimeSaysSoAndUsesDefaults()
        ' The path lies inside a fresh folder and was never created, so it cannot exist.
        Save("autoDirectory", IO.Path.Combine(NewFolder(), "gone"))
        Save("settleTime", "soon")
        Run(Sub(main)
                Dim boxes = MessageBoxes()
                main.Show()
                Assert.Equal(2, boxes.Count)
                Assert.Equal({"No folder set to watch"}, Log(main))
                ' The settle time that could not be parsed gives way to 60.
                Assert.Equal(60, main.settleTime)
            End Sub)
    End Sub

    <Fact>
    Public Sub FirstStartOpensPreferencesThatStayOpenUntilBothValuesAreGood()
        Dim folder As String = NewFolder()
        Run(Sub(main)
                Dim boxes = MessageBoxes()
                ' Three tries in order: a missing folder, then a good folder with an unparsable
                ' time, then both values good. Each try is dequeued by one reply.
                Dim tries As New Queue(Of String())({New String() {IO.Path.Combine(folder, "gone"), "5"}, New String() {folder, "soon"}, New String() {folder, "5"}})
                Dim prefs = Answer("Preferences",
                    Sub(dialog)
                        Dim values = tries.Dequeue()
                        CType(dialog, Preferences).tbDirectory.Text = values(0)
                        CType(dialog, Preferences).tbSettle.Text = values(1)
                        CType(dialog, Preferences).btnOk.PerformClick()
                    End Sub)
                main.Show()
                ' One form answered three times shows that a refused OK leaves the same dialog
                ' open rather than opening a new one.
                Assert.Single(prefs)
                Assert.Empty(tries)
                ' One box for each of the two refused tries.
                Assert.Equal(2, boxes.Count)
                Assert.Equal(folder, main.GetSetting("autoDirectory"))
                Assert.Equal("5", main.GetSetting("settleTime"))
                IO.File.WriteAllText(IO.Path.Combine(folder, "a.m4v"), "")
                ExpectLogged(main, "a.m4v was added.")
                ' This condition is never true, so it just pumps messages for a second, giving a
                ' duplicate add line time to appear before the count.
                WaitFor(Function() False, 1)
                Assert.Single(Log(main).Where(Function(line) line = "a.m4v was added."))
            End Sub)
    End Sub
End Class
