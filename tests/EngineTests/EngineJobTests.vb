Imports System.IO
Imports System.Threading
Imports iTunesLibraryUpdater
Imports Xunit
Imports Kind = iTunesLibraryUpdater.Interfaces.ThreadMessage.Type

''' <summary>
''' Each job of the engine, run through Controller.Start on the iTunes stand-in's library.
''' </summary>
Public Class EngineJobTests
    Inherits Scratch

    <Fact>
    Public Sub CleanRemovesTracksWhoseFileIsMissing()
        Dim kept As String = MakeFile("music/a.mp3")
        ' No file is made for gone+lost.mp3 or the Z: path, so both count as missing. The '+' in
        ' the name checks that undoing a Location's escaping keeps '+' and does not read it as a
        ' space.
        WriteLibrary(kept, Path.Combine(Root, "music/gone+lost.mp3"), "Z:/Music/elsewhere.mp3")
        Dim config As Settings = NewSettings()
        config.cleanITunesDB = True

        Dim client As RecordingClient = Run(config)

        Assert.False(client.Cancelled)
        Assert.Equal(2, client.Texts(Kind.FileDelete).Length)
        ' Worked example: if Root is /tmp/x, the expected text is 'Removed track:
        ' \\tmp\x\music\gone+lost.mp3'. The leading slash is trimmed, slashes become backslashes,
        ' and two backslashes go in front.
        Assert.Contains("Removed track: \\" & Path.Combine(Root, "music/gone+lost.mp3").TrimStart("/"c).Replace("/", "\"), client.Texts(Kind.FileDelete))
        ' Only the track whose file exists is left in the library.
        Assert.Equal({kept}, LibraryPaths)
    End Sub

    <Fact>
    Public Sub CleanLocalOnlyKeepsMissingTracksOffTheLocalDrives()
        ' Neither file exists. The track under Root is expected to go, and the Z: track, which
        ' isLocalPath rejects, is expected to stay. Setting cleanLocalOnly alone is enough because
        ' it switches cleanITunesDB on.
        WriteLibrary(Path.Combine(Root, "music/gone.mp3"), "Z:/Music/elsewhere.mp3")
        Dim config As Settings = NewSettings()
        config.cleanLocalOnly = True

        Dim client As RecordingClient = Run(config)

        Assert.Null(client.Failure)
        Assert.Equal({"Z:/Music/elsewhere.mp3"}, LibraryPaths)
    End Sub

    <Fact>
    Public Sub SynchroCleanRemovesTracksOutsideTheFolders()
        Dim inside As String = MakeFile("music/a.mp3")
        ' b.mp3 exists, so it can be removed only because it lies outside the one folder that
        ' NewSettings is given.
        WriteLibrary(inside, MakeFile("other/b.mp3"))
        Dim config As Settings = NewSettings(Path.Combine(Root, "music"))
        config.cleanSynchro = True

        Dim client As RecordingClient = Run(config)

        ' This message carries the path as it was made, without the backslash form expected for
        ' the missing-file removals.
        Assert.Equal({"Removed track: " & Path.Combine(Root, "other/b.mp3")}, client.Texts(Kind.FileDelete))
        Assert.Equal({inside}, LibraryPaths)
    End Sub

    <Fact>
    Public Sub AddTakesNewMusicFilesFromTheFoldersAndVisibleSubfolders()
        ' Of the five files, only b.MP3 and sub/c.m4a are expected to be added. a.mp3 is already
        ' listed, notes.txt has no music extension, and .hidden/d.mp3 sits in a folder that is not
        ' visible. b.MP3 shows that extensions match regardless of case.
        Dim listed As String = MakeFile("music/a.mp3")
        Dim upper As String = MakeFile("music/b.MP3")
        Dim nested As String = MakeFile("music/sub/c.m4a")
        MakeFile("music/notes.txt")
        MakeFile("music/.hidden/d.mp3")
        WriteLibrary(listed)
        Dim config As Settings = NewSettings(Path.Combine(Root, "music"))
        config.addNewFiles = True
        config.recurseSubDir = True

        Dim client As RecordingClient = Run(config)

        Assert.Contains("Subdirectory processing enabled", client.Texts(Kind.Information))
        ' Assert.Equal on arrays checks order, so the nested file's message must come before
        ' b.MP3's. LibraryPaths is compared with a sorted list.
        Assert.Equal({"Added track: " & nested, "Added track: " & upper}, client.Texts(Kind.FileAdd))
        Assert.Equal({listed, upper, nested}.OrderBy(Function(p) p), LibraryPaths)
    End Sub

    <Fact>
    Public Sub AddWithoutRecursionStaysInTheFolder()
        MakeFile("music/sub/c.mp3")
        Dim top As String = MakeFile("music/a.mp3")
        WriteLibrary()
        Dim config As Settings = NewSettings(Path.Combine(Root, "music"))
        config.addNewFiles = True

        Run(config)

        ' recurseSubDir is left off, so sub/c.mp3 must not be added. WriteLibrary() started the
        ' library empty, so a.mp3 must be the only track.
        Assert.Equal({top}, LibraryPaths)
    End Sub

    <Fact>
    Public Sub UpdateTrackInformationReadsTheFiles()
        ' The space in the name checks that the escaped Location maps back to the real path.
        WriteLibrary(MakeFile("music/a song.mp3"))
        Dim config As Settings = NewSettings()
        config.updateTrackinfo = True

        Dim client As RecordingClient = Run(config)

        Assert.Contains("Updating iTunes trackinfo", client.Texts(Kind.Information))
        ' FileTrack.UpdateInfoFromFile names a track after its file without the extension and
        ' takes Size from the file's length. The expected 'a song' and 5 therefore require the
        ' file MakeFile writes to be 5 bytes long.
        Assert.Contains("<key>Name</key><string>a song</string>", File.ReadAllText(LibraryXml))
        Assert.Contains("<key>Size</key><integer>5</integer>", File.ReadAllText(LibraryXml))
    End Sub

    <Fact>
    Public Sub UpdateIPodThenCloseITunes()
        WriteLibrary()
        Dim config As Settings = NewSettings()
        config.updateIPod = True
        config.closeITunes = True

        Dim client As RecordingClient = Run(config)

        Dim info() As String = client.Texts(Kind.Information)
        ' Only the order of the two Information messages is checked: the iPod update must be
        ' reported before iTunes is closed.
        Assert.True(Array.IndexOf(info, "Updating iPod") < Array.IndexOf(info, "Closing iTunes"))
        ' iTunesApp.Quit raises OnQuittingEvent. The run is still expected to end with no Failure
        ' message and not cancelled.
        Assert.Empty(client.Texts(Kind.Failure))
        Assert.False(client.Cancelled)
    End Sub

    <Fact>
    Public Sub InvalidFoldersAreSkippedAndWithNoneLeftNothingIsAdded()
        WriteLibrary()
        Dim config As Settings = NewSettings(Path.Combine(Root, "nowhere"))
        config.addNewFiles = True

        Dim client As RecordingClient = Run(config)

        ' A backslash is expected after the folder path. With its only folder rejected, the run
        ' switches adding off on the very Settings object passed in, and the next assertion reads
        ' that change.
        Assert.Contains("Skipping invalid location: " & Path.Combine(Root, "nowhere") & "\", client.Texts(Kind.Information))
        Assert.Contains("Disabling adding and synchroclean modes", client.Texts(Kind.Information))
        Assert.False(config.addNewFiles)
        Assert.Empty(LibraryPaths)
    End Sub

    <Fact>
    Public Sub MissingDatabaseSwitchesCleaningOff()
        WriteLibrary(Path.Combine(Root, "music/gone.mp3"))
        Dim config As Settings = NewSettings()
        config.cleanITunesDB = True
        ' With iTunesXMLDB pointing at a file that does not exist, the run reports two Failure
        ' lines and then goes on. Cleaning is off, so the missing track stays and the run is not
        ' cancelled.
        config.iTunesXMLDB = Path.Combine(Root, "none.xml")

        Dim client As RecordingClient = Run(config)

        Assert.Equal({"Couldn't find iTunes XML database.", "Cleaning will be disabled!"}, client.Texts(Kind.Failure))
        Assert.Single(LibraryPaths)
        Assert.False(client.Cancelled)
    End Sub

    <Fact>
    Public Sub MalformedDatabaseEndsTheRunAsFailed()
        ' A failed run is still completed, with Cancelled True, and the library keeps its one
        ' track.
        Dim client As RecordingClient = Run(MalformedDatabase())

        Assert.NotNull(client.Failure)
        Assert.True(client.Cancelled)
        Assert.Single(LibraryPaths)
    End Sub

    <Fact>
    Public Sub FailedRunCompletesAFormClientThatClosedInFailed()
        Dim config As Settings = MalformedDatabase()
        Dim client As New ClosingFormClient
        ' Start runs on the STA thread before Application.Run. After ClosingFormClient.Failed
        ' calls Application.Exit, the form's handle is gone, so Controller.CallClient calls
        ' Completed directly instead of through Invoke. If that Completed call is lost, the wait
        ' below times out.
        Dim ui As New Thread(Sub()
                                 Call New Controller(client).Start(config)
                                 Application.Run(client)
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()

        Assert.True(client.Done.Wait(30000), "the engine did not complete")
        ' Application.Run returns once Application.Exit has ended its message loop, so the UI
        ' thread can be joined.
        Assert.True(ui.Join(30000))
        FreeEngine()
        Assert.True(client.Cancelled)
    End Sub

    <Fact>
    Public Sub CancelBetweenStepsEndsTheRunAsAborted()
        MakeFile("music/a.mp3")
        WriteLibrary()
        Dim config As Settings = NewSettings(Path.Combine(Root, "music"))
        config.addNewFiles = True

        ' The client cancels on the first Display call. The worker sees Running turn False before
        ' its next step and is expected to complete with Cancelled True, having added nothing.
        Dim client As RecordingClient = Run(config, New RecordingClient With {.OnDisplay = Sub(controller) controller.Cancel()})

        Assert.True(client.Cancelled)
        Assert.Empty(client.Texts(Kind.FileAdd))
        Assert.Empty(LibraryPaths)
    End Sub

    <Fact>
    Public Sub SecondEngineIsRefusedWhileOneRuns()
        WriteLibrary()
        Dim running As New ManualResetEventSlim, gate As New ManualResetEventSlim
        ' Blocking here holds the first engine's worker inside its Display call while the second
        ' engine starts.
        Dim first As New RecordingClient With {.OnDisplay = Sub(controller)
                                                                running.Set()
                                                                gate.Wait()
                                                            End Sub}
        Call New Controller(first).Start(NewSettings())
        Assert.True(running.Wait(30000))

        Dim second As New RecordingClient
        Call New Controller(second).Start(NewSettings())
        ' Done is awaited before gate.Set, so the refusal happens while the first engine still
        ' runs. The gate is opened before any assertion, so a failing check does not leave the
        ' first worker blocked.
        Dim refused As Boolean = second.Done.Wait(30000)
        gate.Set()

        Assert.True(refused)
        Assert.Equal({"Engine is already running in another process."}, second.Texts(Kind.Failure))
        ' A refused engine reports exactly one Failure line and completes not cancelled.
        Assert.False(second.Cancelled)
        Assert.True(first.Done.Wait(30000))
        Assert.False(first.Cancelled)
        FreeEngine()
    End Sub

    <Fact>
    Public Sub UnexpectedErrorIsReportedAsFailedAndLogged()
        Directory.CreateDirectory(Path.GetDirectoryName(LibraryXml))
        ' A library file that is not XML makes the run fail with an XmlException. That exception
        ' is expected both as the client's Failure and in the event log text.
        File.WriteAllText(LibraryXml, "this is no library")

        Dim client As RecordingClient = Run(NewSettings())

        Assert.IsAssignableFrom(Of Xml.XmlException)(client.Failure)
        Assert.True(client.Cancelled)
        ' SpinUntil waits up to 10 seconds for the message to reach the log. Its result is not
        ' checked; the next line makes the assertion.
        SpinWait.SpinUntil(Function() EventLogText().Contains(client.Failure.Message), 10000)
        Assert.Contains(client.Failure.Message, EventLogText())
    End Sub
End Class

''' <summary>
''' A form client that, like the console's AppConsole, ends the application when the run failed.
''' </summary>
Public Class ClosingFormClient
    Inherits Form
    Implements Interfaces.IClient

    ''' <summary>
    ''' Completed sets this event, possibly on the worker thread, and the test thread waits on it.
    ''' </summary>
    Public ReadOnly Done As New ManualResetEventSlim
    Public Cancelled As Boolean

    Public Sub Failed(ByVal e As Exception) Implements Interfaces.IClient.Failed
        ' Exit ends the message loop and destroys the form's handle. The Completed call that
        ' follows therefore cannot use Invoke, and Controller.CallClient calls it directly.
        Application.Exit()
    End Sub

    Public Sub Completed(ByVal Cancelled As Boolean) Implements Interfaces.IClient.Completed
        ' Cancelled is stored before Done.Set, so a thread that returns from Done.Wait reads this
        ' value.
        Me.Cancelled = Cancelled
        Done.Set()
    End Sub

    ''' <summary>
    ''' The remaining IClient calls have empty bodies.
    ''' </summary>
    Public Sub Start(ByVal Controller As Controller) Implements Interfaces.IClient.Start
    End Sub

    Public Sub Display(ByVal Text As Interfaces.ThreadMessage) Implements Interfaces.IClient.Display
    End Sub

    Public Sub ProgressUpdate(ByVal Percentage As Integer) Implements Interfaces.IClient.ProgressUpdate
    End Sub
End Class
