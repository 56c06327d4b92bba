Imports System.IO
Imports iTunesLib
Imports iTunesLibraryUpdater
Imports Xunit

''' <summary>
''' The rules that the engine's jobs rest on.
''' </summary>
Public Class RuleTests
    Inherits Scratch

    <Theory>
    <InlineData("file://localhost/C:/My%20Music/a.mp3", "C:\My Music\a.mp3")>
    <InlineData("file://localhost//server/share/a.mp3", "\\server\share\a.mp3")>
    <InlineData("file://localhost/C:/R&amp;B/a%26b.mp3", "C:\R&B\a&b.mp3")>
    Public Sub LocationsBecomePaths(ByVal location As String, ByVal path As String)
        Assert.Equal(path, GenericProcs.convertLocations2ANSI(location))
    End Sub

    <Fact>
    Public Sub ConvertXMLKeepsTrackIDAndLocationOfEachTrackOnly()
        WriteLibrary("C:/a.mp3", "C:/b.mp3")
        ' These Replace calls match the exact text Library.Save writes, LF ends and tabs included.
        ' They add a Tracks entry with Track ID 9 and no Location, a Name key in each track, and a
        ' playlist entry holding Track ID 1.
        File.WriteAllText(LibraryXml, File.ReadAllText(LibraryXml).
            Replace("<key>Tracks</key>" & vbLf & vbTab & "<dict>", "<key>Tracks</key>" & vbLf & vbTab & "<dict>" & vbLf & "<dict>" & vbLf & "<key>Track ID</key><integer>9</integer>" & vbLf & "</dict>").
            Replace("<key>Location</key>", "<key>Name</key><string>x</string>" & vbLf & "<key>Location</key>").
            Replace("<array>", "<array>" & vbLf & "<dict><key>Track ID</key><integer>1</integer></dict>"))

        Dim converted As String = GenericProcs.convertXML(LibraryXml)

        ' Only two '<dict>' openings may remain, one per track with a Location. The Location-less
        ' Track ID 9 entry and the playlist entry leave none.
        Assert.Equal(2, converted.Split({"<dict>"}, StringSplitOptions.None).Length - 1)
        ' The output uses CRLF line ends and tab indents, where the input had LF ends. Track 2
        ' keeps only its Track ID and Location.
        Assert.Contains("<integer>2</integer>" & vbCrLf & vbTab & vbTab & "<key>Location</key><string>file://localhost/C:/b.mp3</string>" & vbCrLf & vbTab & "</dict>", converted)
        Assert.DoesNotContain("Name", converted)
        Assert.EndsWith("</plist>", converted)
    End Sub

    ''' <summary>
    ''' A rooted path on the test machine counts as local. A drive letter absent there and a
    ''' relative path do not.
    ''' </summary>
    <Theory>
    <InlineData("/tmp/a.mp3", True)>
    <InlineData("Z:\Music\a.mp3", False)>
    <InlineData("Music\a.mp3", False)>
    Public Sub OnlyPathsOnFixedDrivesAreLocal(ByVal path As String, ByVal local As Boolean)
        Assert.Equal(local, GenericProcs.isLocalPath(path))
    End Sub

    <Fact>
    Public Sub SearchFindsTracksIgnoringCaseAndMissingFilesThroughTheDatabase()
        ' The keys are track IDs and the values are paths. A track whose Location is empty,
        ' because its file is gone, is found through this table by its ID.
        Dim database As New Hashtable From {{7, "C:\Music\gone.mp3"}}
        Dim tracks As New ITunesTrackCollection(database)
        tracks.Add(New Track(3, "C:\Music\B.mp3"))
        tracks.Add(New Track(7, ""))
        tracks.Add(New Track(9, ""))

        ' Search ignores case. Track 7 is found through the path the database gives its ID. Track
        ' 9, which is empty and absent from the database, is found by '(unknown filename)'. A path
        ' that no track has gives Nothing.
        Assert.Equal(3, tracks.Search("c:\music\b.MP3").trackID)
        Assert.Equal(7, tracks.Search("C:\Music\gone.mp3").trackID)
        Assert.Equal(9, tracks.Search("(unknown filename)").trackID)
        Assert.Null(tracks.Search("C:\Music\none.mp3"))
    End Sub

    <Fact>
    Public Sub ExtensionPatternIsSplitInLowerCase()
        ' '.MP3 .m4a' is split at the space and lower-cased to .mp3 and .m4a.
        Dim config As New Settings With {.musicExtensionPattern = ".MP3 .m4a"}

        Assert.Equal({".mp3", ".m4a"}, config.musicExtensionPatternArray)
    End Sub

    <Fact>
    Public Sub LocalOnlyAndSynchroSwitchCleaningOn()
        ' Either mode turns cleanITunesDB on. With both False, it reads False.
        Assert.True(New Settings With {.cleanLocalOnly = True}.cleanITunesDB)
        Assert.True(New Settings With {.cleanSynchro = True}.cleanITunesDB)
        Assert.False(New Settings With {.cleanLocalOnly = False, .cleanSynchro = False}.cleanITunesDB)
    End Sub

    <Fact>
    Public Sub ProfileSavesAndLoads()
        Dim profile As String = Path.Combine(Root, "a.itlu")
        ' Relative folders are saved and loaded as written, not resolved.
        Dim saved As Settings = NewSettings("./Music", "./More")
        saved.cleanSynchro = True
        saved.recurseSubDir = True
        saved.musicExtensionPattern = ".ogg .mp3"
        saved.iTunesXMLDB = "library.xml"
        saved.SaveConfigToFile(profile)

        Dim loaded As Settings = New Settings().LoadConfigFromFile(profile)

        Assert.Equal({"./Music", "./More"}, loaded.localDirectories.ToArray)
        ' cleanITunesDB comes back True although only cleanSynchro was set. addNewFiles was never
        ' set and comes back False.
        Assert.True(loaded.cleanSynchro And loaded.cleanITunesDB And loaded.recurseSubDir)
        Assert.False(loaded.addNewFiles)
        Assert.Equal({".ogg", ".mp3"}, loaded.musicExtensionPatternArray)
        Assert.Equal("library.xml", loaded.iTunesXMLDB)
        ' LoadConfigFromFile returns the loaded Settings and throws FileNotFoundException for a
        ' profile that does not exist.
        Assert.Throws(Of FileNotFoundException)(Function() loaded.LoadConfigFromFile(Path.Combine(Root, "none.itlu")))
    End Sub

    ''' <summary>
    ''' Gives Search a fixed ID and Location to read. An empty Location stands for a missing file,
    ''' as FileTrack.Location reports it. Delete and UpdateInfoFromFile have empty bodies.
    ''' </summary>
    Private Class Track
        Implements IITFileOrCDTrack

        Private ReadOnly mID As Integer
        Private ReadOnly mLocation As String

        Public Sub New(ByVal id As Integer, ByVal location As String)
            mID = id
            mLocation = location
        End Sub

        Public ReadOnly Property Kind As ITTrackKind Implements IITTrack.Kind
            Get
                Return ITTrackKind.ITTrackKindFile
            End Get
        End Property

        Public ReadOnly Property Location As String Implements IITFileOrCDTrack.Location
            Get
                Return mLocation
            End Get
        End Property

        Public ReadOnly Property TrackDatabaseID As Integer Implements IITFileOrCDTrack.TrackDatabaseID
            Get
                Return mID
            End Get
        End Property

        Public Sub Delete() Implements IITFileOrCDTrack.Delete
        End Sub

        Public Sub UpdateInfoFromFile() Implements IITFileOrCDTrack.UpdateInfoFromFile
        End Sub
    End Class
End Class
