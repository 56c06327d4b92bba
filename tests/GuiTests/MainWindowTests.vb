Imports System.IO
Imports ITLUgui
Imports Xunit

''' <summary>
''' The main window: locations and options, profiles, and starting a run.
''' </summary>
Public Class MainWindowTests
    Inherits Ui

    <Fact>
    Public Sub LocationsAreAddedByButtonEnterAndBrowseButNotTwice()
        ' Each folder exists because a file was made inside it.
        Dim music As String = Path.GetDirectoryName(MakeFile("Music/a.mp3"))
        Dim more As String = Path.GetDirectoryName(MakeFile("More/b.mp3"))
        Dim gui As AppGUI = Shown(New AppGUI({"ITLUgui.exe"}))
        ' This is a layout check: the list must start at or below the Add button's bottom edge.
        Assert.True(gui.lstLocations.Top >= gui.btnAddLocation.Bottom, "the list lies under the Add button")

        gui.txtLocation.Text = music
        gui.btnAddLocation.PerformClick()
        Assert.Equal("", gui.pathError.GetError(gui.lstLocations))
        ' The same folder in upper case is offered again, but the final list holds it only once,
        ' so the duplicate check ignores case.
        gui.txtLocation.Text = music.ToUpper
        gui.btnAddLocation.PerformClick()
        ' A missing folder entered with Enter is still added, but it sets "Invalid path" on the
        ' list.
        gui.txtLocation.Text = Path.Combine(Root, "nowhere")
        Raise(gui.txtLocation, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        Assert.Equal("Invalid path", gui.pathError.GetError(gui.lstLocations))
        ' SelectedPath is set first and Answer clicks OK once the modal folder dialog shows, so
        ' Browse adds that folder.
        gui.dlgFolder.SelectedPath = more
        Answer("OK")
        gui.btnBrowse.PerformClick()

        ' The list keeps the order of adding, and the text box is emptied after each addition.
        Assert.Equal({music, Path.Combine(Root, "nowhere"), more}, gui.lstLocations.Items.Cast(Of String))
        Assert.Equal("", gui.txtLocation.Text)
    End Sub

    <Fact>
    Public Sub SelectedLocationsAreRemovedByButtonDeleteKeyAndMenu()
        Dim gui As AppGUI = Shown(New AppGUI({"ITLUgui.exe"}))
        ' Each removal acts on the current selection. Removing indices 0 and 2 from a–e leaves b,
        ' d, e. Delete on index 0 leaves d, e. The menu on index 1 then leaves only d.
        gui.lstLocations.Items.AddRange({"a", "b", "c", "d", "e"})

        gui.lstLocations.SelectedIndices.Add(0)
        gui.lstLocations.SelectedIndices.Add(2)
        ' Remove is enabled while something is selected, and it ends up disabled once the removals
        ' leave no selection.
        Assert.True(gui.btnRemoveLocation.Enabled)
        gui.btnRemoveLocation.PerformClick()
        gui.lstLocations.SelectedIndex = 0
        Raise(gui.lstLocations, "OnKeyUp", New KeyEventArgs(Keys.Delete))
        gui.lstLocations.SelectedIndex = 1
        gui.DeleteToolStripMenuItem.PerformClick()

        Assert.Equal({"d"}, gui.lstLocations.Items.Cast(Of String))
        Assert.False(gui.btnRemoveLocation.Enabled)
    End Sub

    <Fact>
    Public Sub WindowKeepsItsHeightAndCleanModesFollowTheCleanCheckBox()
        Dim gui As AppGUI = Shown(New AppGUI({"ITLUgui.exe"}))
        ' The window opens at its minimum height. The clean modes and XML settings stay disabled
        ' until cleaning is checked.
        Assert.Equal(gui.MinimumSize.Height, gui.Height)
        Assert.False(gui.gpbCleanModes.Enabled Or gui.btnXMLSettings.Enabled)

        gui.chkCleanOrphanedFiles.Checked = True

        Assert.True(gui.gpbCleanModes.Enabled And gui.btnXMLSettings.Enabled)
    End Sub

    <Fact>
    Public Sub ProfileIsSavedFromTheScreenAndOpenedAgain()
        Dim profile As String = Path.Combine(Root, "a.itlu")
        Dim gui As AppGUI = Shown(New AppGUI({"ITLUgui.exe"}))
        gui.chkAddNewFiles.Checked = True
        gui.chkCleanSynchro.Checked = True
        gui.txtExtension.Text = ".ogg"
        ' The relative location is stored as typed, and it comes back unchanged.
        gui.lstLocations.Items.Add("./Music")
        gui.dlgSaveFile.FileName = profile
        ' Save is answered before the click because the save dialog blocks until it closes.
        Answer("Save")
        gui.btnSaveProfile.PerformClick()
        Assert.Equal("Profile saved to " & profile, gui.lblFooterText.Text)

        ' A second window reads the profile back, so its checks see only what the file held.
        Dim other As AppGUI = Shown(New AppGUI({"ITLUgui.exe"}))
        other.dlgOpenFile.FileName = profile
        Answer("Open")
        other.btnOpenProfile.PerformClick()

        Assert.Equal("Loaded profile from " & profile, other.lblFooterText.Text)
        ' The clean check box comes back on with the clean mode set here, and recursive scan comes
        ' back off.
        Assert.True(other.chkAddNewFiles.Checked And other.chkCleanSynchro.Checked And other.chkCleanOrphanedFiles.Checked)
        Assert.False(other.chkRecursiveScan.Checked)
        Assert.Equal(".ogg", other.txtExtension.Text)
        Assert.Equal({"./Music"}, other.lstLocations.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub InvalidProfileIsRefusedOnOpen()
        Dim profile As String = Path.Combine(Root, "bad.itlu")
        File.WriteAllText(profile, "no profile")
        Dim gui As AppGUI = Shown(New AppGUI({"ITLUgui.exe"}))
        gui.dlgOpenFile.FileName = profile
        Answer("Open")
        ' Two answers are queued: Open for the file dialog, then OK only for the message box
        ' titled "Open profile".
        Answer("OK", Function(box) box.Text = "Open profile")

        gui.btnOpenProfile.PerformClick()

        Assert.Equal("Error opening profile", gui.lblFooterText.Text)
        ' After the refused load, the extension box keeps its default list.
        Assert.Equal(".mp3 .m4p .m4a .m4b .m4v", gui.txtExtension.Text)
    End Sub

    <Fact>
    Public Sub ProfileGivenAtStartIsLoaded()
        Dim profile As String = Path.Combine(Root, "a.itlu")
        ' The profile is written by the engine's Settings, not through a window, and is then
        ' passed as the second command-line argument.
        Dim saved As New iTunesLibraryUpdater.Settings With {.cleanITunesDB = True, .updateIPod = True}
        saved.localDirectories.Add("./Music")
        saved.SaveConfigToFile(profile)

        Dim gui As AppGUI = Shown(New AppGUI({"ITLUgui.exe", profile}))

        Assert.Equal("Loaded profile from " & profile, gui.lblFooterText.Text)
        ' cleanITunesDB in the profile shows up as enabled clean modes.
        Assert.True(gui.chkUpdateIpod.Checked And gui.gpbCleanModes.Enabled)
        Assert.Equal({"./Music"}, gui.lstLocations.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub StartRunsTheEngineOnWhatIsOnScreenInTheStatusDialog()
        Dim song As String = MakeFile("Music/a.mp3")
        Dim gui As AppGUI = Shown(New AppGUI({"ITLUgui.exe"}))
        gui.chkAddNewFiles.Checked = True
        gui.lstLocations.Items.Add(Path.GetDirectoryName(song))
        ' The status dialog is modal, so its lines are captured inside the Answer predicate once
        ' Close is enabled, before Close is clicked and the dialog goes away.
        Dim lines As ListViewItem() = Nothing
        Answer("Close", Function(dialog)
                            Dim status As StatusDialog = TryCast(dialog, StatusDialog)
                            If status Is Nothing OrElse Not status.btnClose.Enabled Then Return False
                            lines = status.lvStatus.Items.Cast(Of ListViewItem).ToArray
                            Return True
                        End Function)

        ' PerformClick returns only after the status dialog has closed.
        gui.btnStart.PerformClick()

        ' Line texts become the keys, so each expected line must appear exactly once, because
        ' ToDictionary throws on a repeated text. The expected ImageIndex values pin which icon
        ' each kind of message gets.
        Dim icons = lines.ToDictionary(Function(line) line.Text, Function(line) line.ImageIndex)
        Assert.Equal(2, icons("Initializing engine..."))
        Assert.Equal(1, icons("Scanning for local music"))
        ' No iTunes XML exists before the run, so its absence is reported. Afterwards the library
        ' XML under the scratch My Music holds the added song's path.
        Assert.Equal(3, icons("Couldn't find iTunes XML database."))
        Assert.Equal(2, icons("Added track: " & song))
        Assert.Equal("Completed!", lines.Last.Text)
        Assert.Equal("Ready", gui.lblFooterText.Text)
        Assert.Contains(song, File.ReadAllText(LibraryXml))
    End Sub
End Class
