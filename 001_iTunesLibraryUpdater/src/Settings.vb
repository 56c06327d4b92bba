' Holds the updater's options and saves them to, or loads them from, an XML file with
' XmlSerializer. A new instance starts with a default list of music extensions, an empty directory
' list and the iTunes library XML path under My Music. Loading builds a new object through the
' parameterless constructor and then assigns the serialized members, so setters such as
' musicExtensionPattern run while loading.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Serialization

<Serializable()> Public Class Settings
    'fields
    Public iTunesXMLDB As String
    Private _cleanITunesDB As Boolean
    Private _cleanLocalOnly As Boolean
    Private _cleanSynchro As Boolean
    Private _addNewFiles As Boolean
    Private _recurseSubDir As Boolean
    Private _updateTrackinfo As Boolean
    Private _updateIPod As Boolean
    Private _closeITunes As Boolean
    Private _localDirList As New ArrayList
    Private _musicExtensionPattern As String
    Private _musicExtensionPatternArray() As String
    'constructor
    Public Sub New()
        ' This goes through the property, not the field, so the split array is filled as well,
        ' with five entries from ".mp3" to ".m4v".
        musicExtensionPattern = ".mp3 .m4p .m4a .m4b .m4v"
        _localDirList = New ArrayList

        iTunesXMLDB = getDefaultXMLPath()
    End Sub

    'methods
    Public Sub SaveConfigToFile(ByVal filename As String)
        Dim xmlObj As New XmlSerializer(Me.GetType)
        ' FileMode.Create replaces any file that already exists at that path.
        Dim objStream As New FileStream(filename, FileMode.Create)

        xmlObj.Serialize(objStream, Me)
        objStream.Close()
    End Sub
    ''' <summary>
    ''' Returns a new Settings read from the file and leaves this instance unchanged. On any failure
    ''' the stream is closed and the exception is passed on to the caller.
    ''' </summary>
    Public Function LoadConfigFromFile(ByVal filename As String) As Settings
        Dim reader As FileStream = Nothing
        Dim config As Settings
        Dim xmlObj As New XmlSerializer(Me.GetType)

        Try
            reader = New FileStream(filename, FileMode.Open)
            config = CType(xmlObj.Deserialize(reader), Settings)
            reader.Close()
        Catch ex As Exception
            If Not reader Is Nothing Then
                reader.Close()
            End If

            Throw ex
        End Try

        Return config
    End Function

    'properties
    Public Property musicExtensionPattern() As String
        Get
            Return _musicExtensionPattern
        End Get
        Set(ByVal Value As String)
            ' The pattern is stored in lower case and split on single spaces, so ".MP3 .M4A" gives
            ' ".mp3" and ".m4a". Two spaces in a row give an empty entry, and a Nothing value
            ' throws here.
            _musicExtensionPattern = Value.ToLower
            _musicExtensionPatternArray = Value.ToLower.Split(" "c)
        End Set
    End Property
    ''' <summary>
    ''' Because this is read-only, XmlSerializer does not write it, and after loading it is rebuilt
    ''' by the musicExtensionPattern setter.
    ''' </summary>
    Public ReadOnly Property musicExtensionPatternArray() As String()
        Get
            Return _musicExtensionPatternArray
        End Get
    End Property
    Public Property localDirectories() As ArrayList
        Get
            Return _localDirList
        End Get
        Set(ByVal Value As ArrayList)
            _localDirList = Value
        End Set
    End Property
    Public Property cleanITunesDB() As Boolean
        Get
            Return _cleanITunesDB
        End Get
        Set(ByVal Value As Boolean)
            _cleanITunesDB = Value
        End Set
    End Property
    Public Property cleanLocalOnly() As Boolean
        Get
            Return _cleanLocalOnly
        End Get
        Set(ByVal Value As Boolean)
            ' Turning this on also turns on cleanITunesDB, while turning it off leaves
            ' cleanITunesDB as it is.
            If Value = True Then
                _cleanITunesDB = True
            End If

            _cleanLocalOnly = Value
        End Set
    End Property
    Public Property cleanSynchro() As Boolean
        Get
            Return _cleanSynchro
        End Get
        Set(ByVal Value As Boolean)
            ' Follows the same rule as cleanLocalOnly.
            If Value = True Then
                _cleanITunesDB = True
            End If

            _cleanSynchro = Value
        End Set
    End Property
    Public Property addNewFiles() As Boolean
        Get
            Return _addNewFiles
        End Get
        Set(ByVal Value As Boolean)
            _addNewFiles = Value
        End Set
    End Property
    Public Property recurseSubDir() As Boolean
        Get
            Return _recurseSubDir
        End Get
        Set(ByVal Value As Boolean)
            _recurseSubDir = Value
        End Set
    End Property
    Public Property updateTrackinfo() As Boolean
        Get
            Return _updateTrackinfo
        End Get
        Set(ByVal Value As Boolean)
            _updateTrackinfo = Value
        End Set
    End Property
    Public Property updateIPod() As Boolean
        Get
            Return _updateIPod
        End Get
        Set(ByVal Value As Boolean)
            _updateIPod = Value
        End Set
    End Property
    Public Property closeITunes() As Boolean
        Get
            Return _closeITunes
        End Get
        Set(ByVal Value As Boolean)
            _closeITunes = Value
        End Set
    End Property
End Class
