Imports System.IO
Imports System.Threading
Imports System.Xml.Linq
Imports iTunesLibraryUpdater
Imports Xunit

' The engine allows one run at a time per process, and the tests share the environment.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A scratch folder per test: My Music (and so the library XML) lies in it, and the music files
''' the test makes. The engine runs through Controller.Start, as both programs start it.
''' </summary>
Public MustInherit Class Scratch
    Implements IDisposable

    Protected ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "itlu-" & Guid.NewGuid.ToString("N"))
    Protected ReadOnly LibraryXml As String = Path.Combine(Root, "Music", "iTunes", "iTunes Music Library.xml")
    Private ReadOnly EventLogFolder As String = Path.Combine(Root, "eventlog")

    Protected Sub New()
        Directory.CreateDirectory(Root)
        Environment.SetEnvironmentVariable("XDG_MUSIC_DIR", Path.Combine(Root, "Music"))
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & EventLogFolder)
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Root, True)
    End Sub

    ''' <summary>
    ''' Makes a file under the scratch folder and returns its full path.
    ''' </summary>
    Protected Function MakeFile(ByVal name As String) As String
        Dim file As String = Path.Combine(Root, name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        System.IO.File.WriteAllText(file, "music")
        Return file
    End Function

    ''' <summary>
    ''' What Mono has written to the event log in the scratch folder.
    ''' </summary>
    Protected Function EventLogText() As String
        If Not Directory.Exists(EventLogFolder) Then Return ""
        Return String.Concat(From entry In Directory.GetFiles(EventLogFolder, "*.log", SearchOption.AllDirectories) Select System.IO.File.ReadAllText(entry))
    End Function

    ''' <summary>
    ''' Writes the library XML as iTunes does, one track per path, Track IDs from 1.
    ''' </summary>
    Protected Sub WriteLibrary(ByVal ParamArray paths() As String)
        Dim xml As New Text.StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<plist version=""1.0"">" & vbLf & "<dict>" & vbLf & vbTab & "<key>Tracks</key>" & vbLf & vbTab & "<dict>" & vbLf)
        For id As Integer = 1 To paths.Length
            xml.Append(vbTab & vbTab & "<key>" & id & "</key>" & vbLf & vbTab & vbTab & "<dict>" & vbLf)
            xml.Append(vbTab & vbTab & vbTab & "<key>Track ID</key><integer>" & id & "</integer>" & vbLf)
            xml.Append(vbTab & vbTab & vbTab & "<key>Location</key><string>file://localhost/" & paths(id - 1).Replace(" ", "%20") & "</string>" & vbLf)
            xml.Append(vbTab & vbTab & "</dict>" & vbLf)
        Next
        xml.Append(vbTab & "</dict>" & vbLf & vbTab & "<key>Playlists</key>" & vbLf & vbTab & "<array>" & vbLf & vbTab & "</array>" & vbLf & "</dict>" & vbLf & "</plist>" & vbLf)
        Directory.CreateDirectory(Path.GetDirectoryName(LibraryXml))
        System.IO.File.WriteAllText(LibraryXml, xml.ToString)
    End Sub

    ''' <summary>
    ''' The paths that the library XML lists after a run, sorted.
    ''' </summary>
    Protected Function LibraryPaths() As String()
        Dim locations = From key In XDocument.Load(LibraryXml).Descendants("key")
                        Where key.Value = "Location"
                        Select Uri.UnescapeDataString(CType(key.NextNode, XElement).Value.Substring("file://localhost/".Length))
        Return locations.OrderBy(Function(p) p).ToArray
    End Function

    ''' <summary>
    ''' Settings as a program makes them, after My Music was pointed at the scratch folder.
    ''' </summary>
    Protected Function NewSettings(ByVal ParamArray folders() As String) As Settings
        Dim config As New Settings
        config.localDirectories.AddRange(folders)
        Return config
    End Function

    ''' <summary>
    ''' Settings that clean the library against a database whose Track ID is not a number.
    ''' </summary>
    Protected Function MalformedDatabase() As Settings
        WriteLibrary(Path.Combine(Root, "music/gone.mp3"))
        File.WriteAllText(Path.Combine(Root, "bad.xml"), File.ReadAllText(LibraryXml).Replace("<integer>1</integer>", "<integer>one</integer>"))
        Dim config As Settings = NewSettings()
        config.cleanITunesDB = True
        config.iTunesXMLDB = Path.Combine(Root, "bad.xml")
        Return config
    End Function

    ''' <summary>
    ''' Starts the engine through a Controller and waits until the client is told it completed.
    ''' </summary>
    Protected Function Run(ByVal config As Settings, Optional ByVal client As RecordingClient = Nothing) As RecordingClient
        client = If(client, New RecordingClient)
        Dim controller As New Controller(client)
        controller.Start(config)
        Assert.True(client.Done.Wait(30000), "the engine did not complete")
        FreeEngine()
        Return client
    End Function

    ''' <summary>
    ''' Waits until the finished run has given the engine's named semaphore back, as the worker does
    ''' once it has told its client that it completed.
    ''' </summary>
    Protected Shared Sub FreeEngine()
        Using engine As New Semaphore(1, 1, "iTLU")
            Assert.True(engine.WaitOne(10000), "the finished run kept the engine's slot")
            engine.Release()
        End Using
    End Sub
End Class

''' <summary>
''' A caller's IClient that records what the engine tells it.
''' </summary>
Public Class RecordingClient
    Implements Interfaces.IClient

    Public ReadOnly Messages As New List(Of Interfaces.ThreadMessage)
    Public ReadOnly Done As New ManualResetEventSlim
    Public OnDisplay As Action(Of Controller)
    Public Controller As Controller
    Public Cancelled As Boolean
    Public Failure As Exception

    Public Function Texts(ByVal kind As Interfaces.ThreadMessage.Type) As String()
        SyncLock Messages
            Return (From m In Messages Where m.Operation = kind Select m.Message).ToArray
        End SyncLock
    End Function

    Public Sub Start(ByVal Controller As Controller) Implements Interfaces.IClient.Start
        Me.Controller = Controller
    End Sub

    Public Sub Display(ByVal Text As Interfaces.ThreadMessage) Implements Interfaces.IClient.Display
        SyncLock Messages
            Messages.Add(Text)
        End SyncLock
        If OnDisplay IsNot Nothing Then OnDisplay(Controller)
    End Sub

    Public Sub Failed(ByVal e As Exception) Implements Interfaces.IClient.Failed
        Failure = e
    End Sub

    Public Sub Completed(ByVal Cancelled As Boolean) Implements Interfaces.IClient.Completed
        Me.Cancelled = Cancelled
        Done.Set()
    End Sub

    Public Sub ProgressUpdate(ByVal Percentage As Integer) Implements Interfaces.IClient.ProgressUpdate
    End Sub
End Class
