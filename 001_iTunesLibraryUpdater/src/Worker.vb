' Brings an iTunes library in line with local music folders through the iTunes COM interface, run
' as a worker that a controller starts and watches. Start waits for the controller, takes a named
' one-slot semaphore, checks the folders, scans local files, connects to iTunes, reads track
' locations from the iTunes XML database and gathers the library's file tracks. It then runs
' clean, add, track-info update, iPod update and close in that order, each gated by a setting,
' with controller.Running checked between phases so the user can cancel. Every per-track loop
' waits on iTunesReady, which the iTunes event handlers reset and set as iTunes blocks and resumes
' COM calls.
Imports System.Xml
Imports iTunesLib

Friend Class Worker
    Implements Interfaces.IWorker

    Public Structure SECURITY_ATTRIBUTES
        Public nLength As Integer
        Public lpSecurityDescriptor As Integer
        Public bInheritHandle As Integer
    End Structure

    ''' <summary>
    ''' In milliseconds. The wait loop in Start adds 100 per poll and stops once the total passes
    ''' this, so it gives up after 51 polls (5100 &gt; 5000).
    ''' </summary>
    Private Const CLIENT_TIMEOUT As Integer = 5000 '5 seconds

    Private mController As Interfaces.IController
    Private mConfiguration As Settings

    Private WithEvents iTunes As iTunesApp

    Private semaphoreHandle As Long

    ''' <summary>
    ''' Set only by CloseITunes, just before the worker itself quits iTunes, so the event handlers
    ''' below ignore that quit instead of reporting it as a failure or blocking iTunesReady.
    ''' </summary>
    Private suspendItunesEvents As Boolean
    ''' <summary>
    ''' Reset while iTunes takes no COM calls. The worker waits on it before each track, so it
    ''' pauses only between its own steps.
    ''' </summary>
    Private iTunesReady As New System.Threading.ManualResetEvent(True)

    ''' <summary>
    ''' A named semaphore is visible system-wide, so this one slot is shared by every process that
    ''' opens "iTLU", not only by this instance.
    ''' </summary>
    Private singleInstance As System.Threading.Semaphore = New System.Threading.Semaphore(1, 1, "iTLU")
    Private signaled As Boolean

    ''' <summary>
    ''' Start changes this settings object in place: it appends backslashes, removes folders and
    ''' turns modes off, so the caller sees those changes.
    ''' </summary>
    Public Sub New(ByVal config As Settings)
        Me.mConfiguration = config
    End Sub

    ''' <summary>
    ''' Must run before Start, which uses the controller on its first step.
    ''' </summary>
    Public Sub Initialize(ByVal Controller As Interfaces.IController) Implements Interfaces.IWorker.Initialize
        Me.mController = Controller
    End Sub

    Public Sub Start() Implements Interfaces.IWorker.Start
        Dim localFiles As ArrayList = New ArrayList
        'read local files
        Dim path As String

        Dim clientWaitTime As Integer
        ' Polls every 100 ms until the controller says its client is ready.
        Do Until mController.clientReady
            clientWaitTime += 100
            System.Threading.Thread.Sleep(100)
            If clientWaitTime > CLIENT_TIMEOUT Then
                Me.Finalize()
                Return
            End If
        Loop

        ' A zero timeout makes this return False at once if another run holds the slot. This
        ' return sits outside the Try, so the Finally does not release a slot that was never
        ' taken.
        If Not singleInstance.WaitOne(0, False) Then
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, "Engine is already running in another process."))
            mController.Completed(False)
            Return
        End If
        signaled = True

        Try
            'first validate whether the supplied locations all are existing
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Validating local directories"))

            ' Runs backwards so RemoveAt does not shift entries not yet visited. The backslash is
            ' added before the existence test, so "C:\Music" is checked and kept as "C:\Music\".
            For cnt As Integer = mConfiguration.localDirectories.Count - 1 To 0 Step -1
                If Not CStr(mConfiguration.localDirectories(cnt)).EndsWith("\") Then
                    mConfiguration.localDirectories(cnt) = CStr(mConfiguration.localDirectories(cnt)) & "\"
                End If
                If Not GenericProcs.pathExists(CStr(mConfiguration.localDirectories(cnt))) Then
                    mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Skipping invalid location: " & CStr(mConfiguration.localDirectories(cnt))))
                    mConfiguration.localDirectories.RemoveAt(cnt)
                End If
            Next cnt

            ' With no folders left there is nothing to add and nothing to compare for the synchro
            ' clean, so both are turned off; the plain missing-file clean can still run.
            If mConfiguration.localDirectories.Count <= 0 Then
                mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "No valid directories supplied!"))
                mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Disabling adding and synchroclean modes"))
                mConfiguration.addNewFiles = False
                mConfiguration.cleanSynchro = False
            End If


            mController.ResetPercent()

            ' The clean needs the local list only in synchro mode, but the scan runs for any
            ' clean.
            If mConfiguration.addNewFiles Or mConfiguration.cleanITunesDB Then
                mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Scanning for local music"))
                If mConfiguration.recurseSubDir Then mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Subdirectory processing enabled"))

                Try
                    'look for local files
                    For Each path In mConfiguration.localDirectories
                        ' A folder that cannot be read is reported inside GetLocalFiles and
                        ' skipped; only an IOException that escapes it ends the run here.
                        localFiles.AddRange(GetLocalFiles(New System.IO.DirectoryInfo(path), mConfiguration.recurseSubDir))
                    Next path
                Catch ioex As System.IO.IOException
                    mController.Failed(New Exception("IO Error: " & ioex.Message))
                    mController.Completed(True)
                    Return
                End Try
                ' Sorted here, and again in CleanDatabase before its binary search.
                localFiles.Sort()
            End If

            ' The first of several cancel points between phases; each one after iTunes is loaded
            ' also calls CloseITunes before reporting.
            If Not mController.Running Then
                mController.Completed(True)
                Return
            End If

            mController.ResetPercent()
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Loading iTunes interface"))
            Try
                ' Creating the COM object starts iTunes or attaches to it; if that fails a
                ' COMException arrives here.
                iTunes = New iTunesApp
                mController.CompletePercent()
            Catch comerr As System.Runtime.InteropServices.COMException
                mController.Failed(New Exception("Connection to iTunes failed. Try to reinstall the latest iTunes."))
                mController.Completed(True)
                Return
            End Try

            If iTunes.CheckVersion(1, 4) Then
                mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Correct iTunes version found."))

                ' Lets iTunes come to the front when it opens a dialog, so the user can see the
                ' dialog that blocks COM calls.
                iTunes.ForceToForegroundOnDialog = True

            Else
                mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, "Your version of iTunes is not supported."))
                mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, "iTunes 4.9 or later is required."))
                mController.Completed(True)
                Return
            End If

            If Not mController.Running Then
                CloseITunes()
                mController.Completed(True)
                Return
            End If

            mController.ResetPercent()
            ' Try to load the iTunes XML database.
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Looking for iTunes XML database"))
            ' Stays Nothing when the XML file is missing; GetITunesFiles is then still handed
            ' Nothing if adding is on.
            Dim locations As Hashtable
            If My.Computer.FileSystem.FileExists(mConfiguration.iTunesXMLDB) Then
                ' The file exists.   
                mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Parsing iTunes XML database"))
                Try
                    locations = GetXMLLocations(mConfiguration.iTunesXMLDB)
                Catch ex As Exception
                    mController.Failed(ex)
                    mController.Completed(True)
                    Return
                End Try
            Else
                mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, "Couldn't find iTunes XML database."))
                mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, "Cleaning will be disabled!"))
                mConfiguration.cleanITunesDB = False
            End If

            If Not mController.Running Then
                CloseITunes()
                mController.Completed(True)
                Return
            End If

            mController.ResetPercent()
            ' Left unset unless cleaning or adding is on; UpdateTrackInformation takes it but
            ' reads the live library instead.
            Dim iTunesTracks As ITunesTrackCollection
            Try
                If mConfiguration.cleanITunesDB Or mConfiguration.addNewFiles Then
                    'here we enumerate and store all the iTunes files
                    mController.ResetPercent()
                    Call mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Scanning iTunes music"))
                    iTunesTracks = GetITunesFiles(locations)
                    If Not mController.Running Then
                        CloseITunes()
                        mController.Completed(True)
                        Return
                    End If
                End If

                mController.ResetPercent()

                ' Cleaning runs before adding. Deleted tracks stay in iTunesTracks, but they are
                ' the ones whose files are gone or not among the scanned files.
                If mConfiguration.cleanITunesDB And mController.Running Then
                    CleanDatabase(localFiles, iTunesTracks)
                End If

                mController.ResetPercent()
                If mConfiguration.addNewFiles And mController.Running Then
                    AddNewFiles(localFiles, iTunesTracks)
                End If

                mController.ResetPercent()
                If mConfiguration.updateTrackinfo And mController.Running Then
                    UpdateTrackInformation(iTunesTracks)
                End If

                If Not mController.Running Then
                    CloseITunes()
                    mController.Completed(True)
                    Return
                End If

                mController.ResetPercent()
                UpdateIPod()
                CloseITunes()
            Catch comerr As System.Runtime.InteropServices.COMException
                mController.Failed(New Exception("Connection to iTunes aborted. Do NOT close iTunes during processing."))
                mController.Completed(True)
                Return
            End Try

            'clean up iTunes
            iTunes = Nothing
            mController.ResetPercent()
            mController.Completed(False)
        Catch comerr As System.Runtime.InteropServices.COMException
            'shutdown in progress, ignore it.
            mController.Completed(True)
        Catch ex As Exception
            mController.Failed(ex)
            mController.Completed(True)
            ' After the controller has been told of the failure, the exception also goes to the
            ' shared handler.
            Call New DefaultExceptionHandler().OnGenericException(ex)
        Finally
            ' Gives the slot back, so that the next run, in this process or another, can start.
            singleInstance.Release()
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first: with recursion on, every visible subfolder is scanned before the files of this
    ''' folder, and results are appended in that order. A folder or file listing that throws is
    ''' reported and the function returns what it gathered so far. IncreasePercent is called once
    ''' per folder and file entry seen.
    ''' </summary>
    Private Function GetLocalFiles(ByVal path As System.IO.DirectoryInfo, ByVal recursive As Boolean) As ArrayList
        Dim fsinfo() As System.IO.FileInfo
        Dim files As ArrayList = New ArrayList
        Dim cnt As Integer
        Dim fpi() As System.IO.DirectoryInfo
        If recursive Then
            Try
                'handle folders
                fpi = path.GetDirectories
                For cnt = 0 To fpi.Length - 1
                    Call mController.IncreasePercent()
                    ' Hidden folders and everything below them are skipped.
                    If (fpi(cnt).Attributes And System.IO.FileAttributes.Hidden) <> System.IO.FileAttributes.Hidden Then
                        If mController.Running Then
                            files.InsertRange(files.Count, GetLocalFiles(fpi(cnt), True))
                        End If
                    End If
                Next cnt
            Catch ex As Exception
                ' cnt still holds the index of the subfolder being processed when the error came
                ' up, so its name is reported.
                If Not fpi Is Nothing Then mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, "Error in path : " & fpi(cnt).Name))
                mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, ex.Message))
            End Try
        End If

        Try
            fsinfo = path.GetFiles
            For cnt = 0 To fsinfo.Length - 1
                Call mController.IncreasePercent()
                ' FileInfo.Extension includes the leading dot and is lowered, so "Song.MP3" is
                ' tested as ".mp3" and the pattern array must hold dotted, lower-case entries.
                ' Files without an extension are never matched.
                If fsinfo(cnt).Extension <> "" AndAlso (Array.IndexOf(mConfiguration.musicExtensionPatternArray, fsinfo(cnt).Extension.ToLower) >= 0) Then
                    If mController.Running Then
                        files.Insert(files.Count, fsinfo(cnt).FullName)
                    End If
                End If
            Next cnt
        Catch ex As Exception
            If Not fsinfo Is Nothing Then mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, "Error in file: " & fsinfo(cnt).FullName))
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, "Error in path: " & path.FullName))
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, ex.Message))
        End Try


        Return files
    End Function

    ''' <summary>
    ''' Builds the collection from the library playlist, keeping only tracks of the file kind.
    ''' Cancelling stops the loop and returns the tracks gathered so far.
    ''' </summary>
    Private Function GetITunesFiles(ByVal locations As Hashtable) As ITunesTrackCollection

        Dim main As iTunesLib.IITLibraryPlaylist = iTunes.LibraryPlaylist
        Dim col As iTunesLib.IITTrackCollection = main.Tracks
        Dim iTunesTrack As IITTrack
        Dim cnt As Integer
        Dim icol As ITunesTrackCollection = New ITunesTrackCollection(locations)

        mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Processing " & col.Count.ToString & " iTunes tracks"))
        ' iTunes collections are 1-based, so cnt runs from Count-1 down to 0 and reads items Count
        ' down to 1.
        For cnt = col.Count - 1 To 0 Step -1
            ' Blocks while iTunes refuses COM calls, so the pause falls between tracks, not inside
            ' a call.
            iTunesReady.WaitOne()
            Call mController.IncreasePercent()
            iTunesTrack = col(cnt + 1)
            If mController.Running Then
                If iTunesTrack.Kind = ITTrackKind.ITTrackKindFile Then
                    icol.Add(CType(iTunesTrack, iTunesLib.IITFileOrCDTrack))
                End If
            Else
                Exit For
            End If
        Next cnt

        Return icol

    End Function

    ''' <summary>
    ''' Converts the XML file to a string with GenericProcs.convertXML, loads it into a DataSet and
    ''' maps each dict element back to its DataRow. Column 1 of the row becomes an integer key and
    ''' column 2 the converted location; elements that map to no row are skipped. Hashtable.Add
    ''' throws on a repeated key, and Start reports that as a failure.
    ''' </summary>
    Private Function GetXMLLocations(ByVal xmlpath As String) As Hashtable
        ' Load and XMLDataDocument object.
        Dim ds As DataSet

        Dim xmlstr As String = GenericProcs.convertXML(xmlpath)
        ds = New DataSet()
        ds.ReadXml(New System.IO.StringReader(xmlstr))

        Dim doc As XmlDataDocument = New XmlDataDocument(ds)

        Dim node As XmlNode
        Dim nodeList As XmlNodeList = doc.DocumentElement.SelectNodes("//dict")
        Dim row As DataRow
        Dim locations As New Hashtable
        For Each node In nodeList
            Call mController.IncreasePercent()
            row = doc.GetRowFromElement(CType(node, XmlElement))
            If Not row Is Nothing Then locations.Add(CInt(row(1)), GenericProcs.convertLocations2ANSI(CStr(row(2))))
        Next
        Return (locations)
    End Function

    ''' <summary>
    ''' Walks the library backwards. Without synchro, a track is removed when its file no longer
    ''' exists; with synchro, when its location is not among the scanned local files, even if the
    ''' file still exists elsewhere. With cleanLocalOnly set, only tracks on local paths are ever
    ''' removed.
    ''' </summary>
    Private Sub CleanDatabase(ByVal localFiles As ArrayList, ByVal iTunesLibrary As ITunesTrackCollection)
        Dim Location As String
        'make sure we search the right way
        localFiles.Sort()

        For cnt As Integer = iTunesLibrary.Count - 1 To 0 Step -1
            iTunesReady.WaitOne()
            Location = CType(iTunesLibrary(cnt), ITunesTrack).location
            Call mController.IncreasePercent()
            If Not mConfiguration.cleanSynchro Then
                If Not My.Computer.FileSystem.FileExists(Location) Then
                    If Not mConfiguration.cleanLocalOnly OrElse GenericProcs.isLocalPath(Location) Then
                        ' Delete removes the track from iTunes at once; the collection entry
                        ' stays.
                        CType(iTunesLibrary(cnt), ITunesTrack).track.Delete()
                        mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.FileDelete, "Removed track: " & Location))
                    End If
                End If
            Else
                ' BinarySearch returns a negative number when the location is absent, compared
                ' without regard to case.
                Dim idx As Integer = localFiles.BinarySearch(Location, New System.Collections.CaseInsensitiveComparer)
                If idx < 0 Then
                    'don't exists (anymore), remove it.
                    If Not mConfiguration.cleanLocalOnly OrElse GenericProcs.isLocalPath(Location) Then
                        CType(iTunesLibrary(cnt), ITunesTrack).track.Delete()
                        mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.FileDelete, "Removed track: " & Location))
                    End If
                End If
            End If
            If Not mController.Running Then
                Exit For
            End If
        Next cnt
    End Sub

    ''' <summary>
    ''' Adds each scanned file that Search cannot find in the library. The collection is cloned
    ''' first, so removing matched tracks changes only the copy, and each match shrinks the set
    ''' searched for the remaining files. The sorted list is walked from its end, so files are added
    ''' in reverse sort order.
    ''' </summary>
    Private Sub AddNewFiles(ByVal localFiles As ArrayList, ByVal iTunesLibrary As ITunesTrackCollection)
        Dim cnt As Integer
        Dim path As String

        iTunesLibrary = CType(iTunesLibrary.Clone, ITunesTrackCollection)

        For cnt = localFiles.Count - 1 To 0 Step -1
            iTunesReady.WaitOne()
            Call mController.IncreasePercent()
            path = CStr(localFiles(cnt))
            Dim itunesTrack As ITunesTrack = iTunesLibrary.Search(path)
            If itunesTrack Is Nothing Then
                ' AddFile goes through the library playlist, so the new track lands in the main
                ' library.
                iTunes.LibraryPlaylist.AddFile(path)
                mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.FileAdd, "Added track: " & path))
            Else
                iTunesLibrary.Remove(itunesTrack)
            End If
            If Not mController.Running Then
                Exit For
            End If
        Next cnt
    End Sub

    ''' <summary>
    ''' Reads the library fresh from iTunes rather than from the passed collection, so tracks added
    ''' earlier in this run are updated too. Only file tracks get UpdateInfoFromFile; other kinds
    ''' are passed over.
    ''' </summary>
    Private Sub UpdateTrackInformation(ByVal iTunesLibrary As ITunesTrackCollection)
        Dim main As iTunesLib.IITLibraryPlaylist = iTunes.LibraryPlaylist
        Dim col As iTunesLib.IITTrackCollection = main.Tracks
        Dim iTunesTrack As IITTrack
        Dim cnt As Integer
        mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Updating iTunes trackinfo"))
        For cnt = col.Count - 1 To 0 Step -1
            iTunesReady.WaitOne()
            Call mController.IncreasePercent()
            iTunesTrack = col(cnt + 1)
            If mController.Running Then
                If iTunesTrack.Kind = ITTrackKind.ITTrackKindFile Then
                    CType(iTunesTrack, iTunesLib.IITFileOrCDTrack).UpdateInfoFromFile()
                End If
            Else
                Exit For
            End If
        Next cnt
    End Sub

    Private Sub UpdateIPod()
        ' Both the setting and the iTunes property must be true; otherwise nothing is sent.
        If mConfiguration.updateIPod And iTunes.AppCommandMessageProcessingEnabled Then
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Updating iPod"))
            iTunes.UpdateIPod()
        End If
    End Sub

    Private Sub CloseITunes()
        If mConfiguration.closeITunes And iTunes.AppCommandMessageProcessingEnabled Then
            ' Set before Quit, so the quitting and COM events raised by this quit are ignored.
            suspendItunesEvents = True
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "Closing iTunes"))
            iTunes.Quit()
        End If
    End Sub

    ''' <summary>
    ''' Collecting, waiting for finalizers and collecting again lets objects whose finalizers ran in
    ''' the first pass be freed in the second, which drops their COM references.
    ''' </summary>
    Private Sub ForceCOMShutdown()
        iTunes.Quit()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Fires when iTunes blocks COM calls, for example while a dialog is open. The worker
    ''' waits before its next track until the enabled event lets it go on.
    ''' </summary>
    Private Sub iTunes_OnCOMCallsDisabledEvent(ByVal reason As iTunesLib.ITCOMDisabledReason) Handles iTunes.OnCOMCallsDisabledEvent
        ' Ignored once the worker is quitting iTunes itself.
        If Not suspendItunesEvents Then
            ' Makes the next iTunesReady.WaitOne in a track loop block until the enabled event
            ' sets it again.
            iTunesReady.Reset()
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, "Close any open dialogs in iTunes"))
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, "Waiting for iTunes to become ready"))
        End If
    End Sub

    Private Sub iTunes_OnCOMCallsEnabledEvent() Handles iTunes.OnCOMCallsEnabledEvent
        If Not suspendItunesEvents Then
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Information, "iTunes is back again!"))
            ' Lets a worker blocked on iTunesReady carry on with its next track.
            iTunesReady.Set()
        End If
    End Sub

    ''' <summary>
    ''' The worker waits until the user answers the quit prompt: iTunes then takes COM calls
    ''' again, or quits.
    ''' </summary>
    Private Sub iTunes_OnAboutToPromptUserToQuitEvent() Handles iTunes.OnAboutToPromptUserToQuitEvent
        If Not suspendItunesEvents Then
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, "iTunes requests exit"))
            ' Uses the same gate as the COM-disabled event, so the worker stops before its next
            ' track until iTunes either resumes COM calls or quits.
            iTunesReady.Reset()
        End If
    End Sub

    ''' <summary>
    ''' Fires when iTunes is closed by something other than CloseITunes, so the run ends as
    ''' failed. A waiting worker then goes on to its end and gives its slot back.
    ''' </summary>
    Private Sub iTunes_OnQuittingEvent() Handles iTunes.OnQuittingEvent
        If Not suspendItunesEvents Then
            mController.Display(New Interfaces.ThreadMessage(Interfaces.ThreadMessage.Type.Failure, "iTunes has been closed"))
            ' Reports the run as failed before iTunesReady is set, so a waiting worker is released
            ' only after that report.
            mController.Completed(True)
            iTunesReady.Set()
        End If
    End Sub

End Class
