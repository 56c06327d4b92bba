Option Strict On
Option Explicit On 

Imports System.Windows.Forms
Imports System.IO
Imports System.Text
Imports System.Web.HttpUtility

Public Module GenericProcs
    Friend Function convertLocations2ANSI(ByVal text As String) As String
        ' HtmlDecode runs after UrlDecode so XML entities such as &amp; left in the text are also
        ' resolved. A plus sign in a location is part of the file name, so it is escaped first and
        ' UrlDecode does not read it as a space. The localhost prefix is removed only after the
        ' slashes are turned into backslashes, because it is matched in backslash form.
        Dim tmp As String = HtmlDecode(UrlDecode(text.Replace("+", "%2B"))). _
            Replace("//", "\\"). _
            Replace("/", "\"). _
            Replace("file:\\localhost", ""). _
            TrimEnd("\".ToCharArray)

        ' A path starting with "\\" is a network (UNC) path and keeps both backslashes. Any other
        ' path loses the leading "\" left behind by the removed prefix.
        If Not tmp.StartsWith("\\") Then
            Return tmp.TrimStart("\".ToCharArray)
        End If

        Return tmp
    End Function
    Public Function pathExists(ByVal path As String) As Boolean
        ' Any exception from the check counts as "does not exist".
        Try
            Return Directory.Exists(path)
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function getDefaultXMLPath() As String
        Return (Environment.GetFolderPath(System.Environment.SpecialFolder.MyMusic) & _
                "\iTunes\iTunes Music Library.xml")
    End Function
    Public Sub setFormToFlatStyle(ByVal frm As Form)
        SetFlatStyle(frm.Controls)
    End Sub
    ''' <summary>
    ''' Builds a reduced plist that keeps only each track's Track ID and Location lines. Matching is
    ''' case-insensitive, and each key must share its line with its value. A track without a
    ''' Location is left out.
    ''' </summary>
    Friend Function convertXML(ByVal filename As String) As String
        Dim reader As New StreamReader(filename)
        Dim line As String
        Dim trackID As String = Nothing
        Dim sbdr As New StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?>" & ControlChars.NewLine & _
                               "<plist version=""1.0"">")

        line = reader.ReadLine

        Do Until line Is Nothing
            If InStr(line, "<key>Track ID</key>", CompareMethod.Text) > 0 Then
                trackID = line.Trim
            End If

            ' The dict is written whole at the Location line, with the Track ID line read last
            ' before it.
            If InStr(line, "<key>Location</key>", CompareMethod.Text) > 0 Then
                sbdr.Append(ControlChars.NewLine & ControlChars.Tab & "<dict>" & ControlChars.NewLine & _
                            ControlChars.Tab & ControlChars.Tab & trackID & _
                            ControlChars.NewLine & ControlChars.Tab & ControlChars.Tab & line.Trim & _
                            ControlChars.NewLine & ControlChars.Tab & "</dict>")
            End If

            ' The track dictionary ends where the Playlists key starts, so nothing after it is
            ' read.
            If InStr(line, "<key>Playlists</key>", CompareMethod.Text) > 0 Then
                Exit Do
            End If

            line = reader.ReadLine
        Loop

        reader.Close()

        Return sbdr.Append(ControlChars.NewLine & "</plist>").ToString
    End Function
    ''' <summary>
    ''' Only fixed drives count as local. Removable, network, CD-ROM, RAM disk and unknown drives do
    ''' not.
    ''' </summary>
    Friend Function isLocalPath(ByVal path As String) As Boolean
        Return GetDriveTypeFromPath(StripPathToRoot(path)) = driveTypes.Fixed
    End Function
    Private Function GetDriveTypeFromPath(ByVal path As String) As driveTypes
        ' The mask keeps the low three bits. 2 to 6 match the Win32 DRIVE_* codes, and 0, 1 and 7
        ' become Unknown.
        Select Case CInt(GetDriveType(path) And 7)
            Case driveTypes.Removeable
                Return driveTypes.Removeable
            Case driveTypes.Fixed
                Return driveTypes.Fixed
            Case driveTypes.Network
                Return driveTypes.Network
            Case driveTypes.CDROM
                Return driveTypes.CDROM
            Case driveTypes.RAMDisk
                Return driveTypes.RAMDisk
            Case Else
                Return driveTypes.Unknown
        End Select
    End Function
    ''' <summary>
    ''' Reduces a path to its root, for example "C:\Music\a.mp3" to "C:\".
    ''' </summary>
    Private Function StripPathToRoot(ByVal sPath As String) As String
        PathStripToRoot(sPath)
        Return TrimNull(sPath)
    End Function
    ''' <summary>
    ''' Returns the text before the first Chr(0), or the whole string if there is none.
    ''' </summary>
    Private Function TrimNull(ByVal item As String) As String
        Dim pos As Integer = InStr(item, Chr(0))
        If pos <> 0 Then
            TrimNull = Left$(item, pos - 1)
        Else
            TrimNull = item
        End If
    End Function
    Private Sub SetFlatStyle(ByVal container As System.Windows.Forms.Control.ControlCollection)
        Dim ctrl As Control
        For Each ctrl In container
            If TypeOf ctrl Is ButtonBase Then
                CType(ctrl, ButtonBase).FlatStyle = FlatStyle.System
            ElseIf TypeOf ctrl Is GroupBox Then
                CType(ctrl, GroupBox).FlatStyle = FlatStyle.System
                SetFlatStyle(ctrl.Controls)
            ElseIf TypeOf ctrl Is CheckBox Then
                CType(ctrl, CheckBox).FlatStyle = FlatStyle.System
            ElseIf TypeOf ctrl Is Label Then
                CType(ctrl, Label).FlatStyle = FlatStyle.System
            End If
        Next
    End Sub
    Private Enum driveTypes
        Removeable = 2
        Fixed = 3
        Network = 4
        CDROM = 5
        RAMDisk = 6
        ''' <summary>
        ''' 9 lies outside the 0 to 7 range the mask can produce, so it never matches a drive code.
        ''' </summary>
        Unknown = 9
    End Enum

    'Windows API Calls
    Private Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal nDrive As String) As Long
    Private Declare Function PathStripToRoot Lib "shlwapi" Alias "PathStripToRootA" (ByVal pPath As String) As Long
End Module
