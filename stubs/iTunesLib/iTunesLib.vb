' Stand-in for iTunes's COM type library (iTunesLib). iTunes is a host program that cannot be had
' here; this plain replacement holds only the members that the engine calls. Like iTunes, it keeps
' its library in the XML file that iTunes writes (My Music\iTunes\iTunes Music Library.xml): it
' loads that file when created and writes it again after each change.
Imports System.IO
Imports System.Text
Imports System.Xml

Public Enum ITTrackKind
    ITTrackKindUnknown
    ITTrackKindFile
End Enum

Public Enum ITCOMDisabledReason
    ITCOMDisabledReasonOther
    ITCOMDisabledReasonDialog
    ITCOMDisabledReasonQuitting
End Enum

Public Interface IITTrack
    ReadOnly Property Kind() As ITTrackKind
End Interface

Public Interface IITFileOrCDTrack
    Inherits IITTrack
    ReadOnly Property Location() As String
    ReadOnly Property TrackDatabaseID() As Integer
    Sub Delete()
    Sub UpdateInfoFromFile()
End Interface

Public Interface IITTrackCollection
    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal index As Integer) As IITTrack
End Interface

Public Interface IITLibraryPlaylist
    ReadOnly Property Tracks() As IITTrackCollection
    Sub AddFile(ByVal filePath As String)
End Interface

Public Class iTunesApp
    Private Const VersionMajor As Integer = 1
    Private Const VersionMinor As Integer = 13

    Private ReadOnly mLibrary As New Library

    Public Event OnCOMCallsDisabledEvent(ByVal reason As ITCOMDisabledReason)
    Public Event OnCOMCallsEnabledEvent()
    Public Event OnAboutToPromptUserToQuitEvent()
    Public Event OnQuittingEvent()

    Public Property ForceToForegroundOnDialog() As Boolean

    Public ReadOnly Property AppCommandMessageProcessingEnabled() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property LibraryPlaylist() As IITLibraryPlaylist
        Get
            Return mLibrary
        End Get
    End Property

    ''' <summary>
    ''' True when this COM interface version is the one asked for or newer.
    ''' </summary>
    Public Function CheckVersion(ByVal major As Integer, ByVal minor As Integer) As Boolean
        Return VersionMajor > major OrElse (VersionMajor = major AndAlso VersionMinor >= minor)
    End Function

    ''' <summary>
    ''' There is no device here, so there is nothing to update.
    ''' </summary>
    Public Sub UpdateIPod()
    End Sub

    Public Sub Quit()
        RaiseEvent OnQuittingEvent()
    End Sub
End Class

''' <summary>
''' The library playlist, which is also its own live track collection (1-based, as in COM).
''' </summary>
Friend Class Library
    Implements IITLibraryPlaylist, IITTrackCollection

    Private Const UrlPrefix As String = "file://localhost/"

    Private ReadOnly mFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), "iTunes", "iTunes Music Library.xml")
    Private ReadOnly mTracks As New List(Of FileTrack)

    Public Sub New()
        If Not File.Exists(mFile) Then Return

        ' No DTD and nothing else is fetched while reading.
        Dim doc As New XmlDocument
        Using reader As XmlReader = XmlReader.Create(mFile, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore, .XmlResolver = Nothing})
            doc.Load(reader)
        End Using
        For Each track As XmlNode In doc.SelectNodes("/plist/dict/key[.='Tracks']/following-sibling::dict[1]/dict")
            Dim location As String = ValueOf(track, "Location")
            If location.StartsWith(UrlPrefix, StringComparison.OrdinalIgnoreCase) Then location = location.Substring(UrlPrefix.Length)
            mTracks.Add(New FileTrack(Me, CInt(ValueOf(track, "Track ID")), Uri.UnescapeDataString(location), ValueOf(track, "Name"), CLng(Val(ValueOf(track, "Size")))))
        Next
    End Sub

    Private Shared Function ValueOf(ByVal track As XmlNode, ByVal key As String) As String
        Dim value As XmlNode = track.SelectSingleNode("key[.='" & key & "']/following-sibling::*[1]")
        Return If(value Is Nothing, "", value.InnerText)
    End Function

    Public ReadOnly Property Tracks() As IITTrackCollection Implements IITLibraryPlaylist.Tracks
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IITTrackCollection.Count
        Get
            Return mTracks.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As IITTrack Implements IITTrackCollection.Item
        Get
            Return mTracks(index - 1)
        End Get
    End Property

    ''' <summary>
    ''' Adds an existing file as a new track under the next free Track ID.
    ''' </summary>
    Public Sub AddFile(ByVal filePath As String) Implements IITLibraryPlaylist.AddFile
        If Not File.Exists(filePath) Then Return
        Dim id As Integer = 1
        For Each track As FileTrack In mTracks
            id = Math.Max(id, track.TrackDatabaseID + 1)
        Next
        Dim added As New FileTrack(Me, id, filePath, "", 0)
        mTracks.Add(added)
        added.UpdateInfoFromFile()
    End Sub

    Friend Sub Remove(ByVal track As FileTrack)
        mTracks.Remove(track)
        Save()
    End Sub

    ''' <summary>
    ''' Writes iTunes's plist layout: a Tracks dict of track dicts, each key on one line with its
    ''' value, then the Playlists key. A Location is a file://localhost/ URL of the path.
    ''' </summary>
    Friend Sub Save()
        Dim xml As New StringBuilder
        xml.Append("<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<plist version=""1.0"">" & vbLf & "<dict>" & vbLf)
        xml.Append(vbTab & "<key>Tracks</key>" & vbLf & vbTab & "<dict>" & vbLf)
        For Each track As FileTrack In mTracks
            Dim segments() As String = track.FilePath.Replace("\", "/").Split("/"c)
            Dim url As String = UrlPrefix & String.Join("/", Array.ConvertAll(segments, AddressOf Uri.EscapeDataString))
            xml.Append(vbTab & vbTab & "<key>" & track.TrackDatabaseID & "</key>" & vbLf & vbTab & vbTab & "<dict>" & vbLf)
            xml.Append(vbTab & vbTab & vbTab & "<key>Track ID</key><integer>" & track.TrackDatabaseID & "</integer>" & vbLf)
            xml.Append(vbTab & vbTab & vbTab & "<key>Name</key><string>" & Security.SecurityElement.Escape(track.Name) & "</string>" & vbLf)
            xml.Append(vbTab & vbTab & vbTab & "<key>Size</key><integer>" & track.Size & "</integer>" & vbLf)
            xml.Append(vbTab & vbTab & vbTab & "<key>Location</key><string>" & url & "</string>" & vbLf)
            xml.Append(vbTab & vbTab & "</dict>" & vbLf)
        Next
        xml.Append(vbTab & "</dict>" & vbLf & vbTab & "<key>Playlists</key>" & vbLf & vbTab & "<array>" & vbLf & vbTab & "</array>" & vbLf)
        xml.Append("</dict>" & vbLf & "</plist>" & vbLf)
        Directory.CreateDirectory(Path.GetDirectoryName(mFile))
        File.WriteAllText(mFile, xml.ToString)
    End Sub
End Class

Friend Class FileTrack
    Implements IITFileOrCDTrack

    Private ReadOnly mLibrary As Library
    Private ReadOnly mID As Integer
    Friend ReadOnly FilePath As String
    Friend Name As String
    Friend Size As Long

    Public Sub New(ByVal library As Library, ByVal id As Integer, ByVal filePath As String, ByVal name As String, ByVal size As Long)
        mLibrary = library
        mID = id
        Me.FilePath = filePath
        Me.Name = name
        Me.Size = size
    End Sub

    Public ReadOnly Property Kind() As ITTrackKind Implements IITTrack.Kind
        Get
            Return ITTrackKind.ITTrackKindFile
        End Get
    End Property

    ''' <summary>
    ''' Empty when the file no longer exists, as iTunes reports it.
    ''' </summary>
    Public ReadOnly Property Location() As String Implements IITFileOrCDTrack.Location
        Get
            Return If(File.Exists(FilePath), FilePath, "")
        End Get
    End Property

    Public ReadOnly Property TrackDatabaseID() As Integer Implements IITFileOrCDTrack.TrackDatabaseID
        Get
            Return mID
        End Get
    End Property

    Public Sub Delete() Implements IITFileOrCDTrack.Delete
        mLibrary.Remove(Me)
    End Sub

    Public Sub UpdateInfoFromFile() Implements IITFileOrCDTrack.UpdateInfoFromFile
        If Not File.Exists(FilePath) Then Return
        Name = Path.GetFileNameWithoutExtension(FilePath)
        Size = New FileInfo(FilePath).Length
        mLibrary.Save()
    End Sub
End Class
