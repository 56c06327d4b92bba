' Wraps iTunes file tracks with their database ID and a resolved file location, and keeps them in
' a list that is sorted, searched and checked for repeats by location. Add turns each raw track
' into an ITunesTrack, and Sort and BinarySearch both rely on CompareTo.
Option Strict On
Option Explicit On

Imports System.Collections
Imports iTunesLib

Friend Class ITunesTrack
    Implements IComparable
    Private _trackID As Integer
    Private _location As String
    Private _track As IITFileOrCDTrack

    Public Sub New(ByVal trackID As Integer, ByVal location As String, ByVal track As IITFileOrCDTrack)
        _trackID = trackID
        _location = location
        _track = track
    End Sub

    Public Property trackID() As Integer
        Get
            Return _trackID
        End Get
        Set(ByVal Value As Integer)
            _trackID = Value
        End Set
    End Property
    Public Property location() As String
        Get
            Return _location
        End Get
        Set(ByVal Value As String)
            _location = Value
        End Set
    End Property
    Public Property track() As IITFileOrCDTrack
        Get
            Return _track
        End Get
        Set(ByVal Value As IITFileOrCDTrack)
            _track = Value
        End Set
    End Property
    ''' <summary>
    ''' Compares locations ignoring case, against either another track or a bare string. The string
    ''' case is what lets Search pass a location straight to BinarySearch.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If TypeOf obj Is ITunesTrack Then
            Return (String.Compare(location, CType(obj, ITunesTrack).location, True))
        ElseIf TypeOf obj Is String Then
            Return (String.Compare(location, CType(obj, String), True))
        End If
    End Function
End Class
Friend Class ITunesTrackCollection
    Inherits ArrayList

    Private locationMapper As Hashtable

    Public Sub New(ByVal TrackID2LocationMap As Hashtable)
        locationMapper = TrackID2LocationMap
    End Sub
    Public Overrides Function Add(ByVal track As Object) As Integer
        Dim iITtrack As IITFileOrCDTrack = CType(track, IITFileOrCDTrack)
        Dim Location As String

        ' An empty or Nothing location is looked up in the map by TrackDatabaseID, since Nothing
        ' equals "" in VB. A missing key gives Nothing, which becomes "(unknown filename)".
        If iITtrack.Location = "" Then
            Location = CStr(locationMapper.Item(iITtrack.TrackDatabaseID))
            If Location Is Nothing Then
                Location = "(unknown filename)"
            End If
        Else
            Location = iITtrack.Location
        End If
        Return (MyBase.Add(New ITunesTrack(iITtrack.TrackDatabaseID, Location, iITtrack)))
    End Function
    Public Function Dublicates() As ArrayList
        Dim aList As New ArrayList
        Dim dubl As New ArrayList
        Dim tmp As ITunesTrack

        For Each tmp In Me
            ' Contains uses Equals, so matching here is exact and case-sensitive, unlike
            ' CompareTo. The first track with a location is kept and each later one is returned:
            ' locations A, B, A, A give two duplicates.
            If aList.Contains(tmp.location) Then
                dubl.Add(tmp)
            Else
                aList.Add(tmp.location)
            End If
        Next
        Return dubl
    End Function
    Public Function Search(ByVal location As String) As ITunesTrack
        ' Sorts in place on every call, because BinarySearch needs the order. With several equal
        ' locations, any one of them may come back.
        Me.Sort()

        Dim idx As Integer = Me.BinarySearch(location)

        If idx < 0 Then
            Return Nothing
        End If
        Return (CType(Me.Item(idx), ITunesTrack))
    End Function
    Public Overrides Function Clone() As Object
        ' The copy shares this collection's location map and its ITunesTrack objects.
        Dim obj As New ITunesTrackCollection(locationMapper)
        obj.AddRange(Me)
        Return obj
    End Function
End Class
