' A progress window that starts a Controller from the library updater and takes its reports
' through the IClient callbacks, adding each report as an icon-tagged row in a list view. start
' creates the controller with this form as its client. The Start callback marks the dialog active,
' enables Abort and disables Close. Completed or Failed clear that flag and re-enable Close. While
' the dialog is active, closing the form is refused, and layout code keeps the first column and a
' header label matched to the list view's width.
Imports System.Windows.Forms

Public Class StatusDialog
    Implements iTunesLibraryUpdater.Interfaces.IClient

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        If OSFeature.Feature.IsPresent(OSFeature.Themes) Then
            iTunesLibraryUpdater.GenericProcs.setFormToFlatStyle(Me)
        End If

        'Add any initialization after the InitializeComponent() call
        AlignHeader()
    End Sub

    Private mController As iTunesLibraryUpdater.Controller
    ''' <summary>
    ''' True from the Start callback until Completed or Failed. It blocks closing, and it stops
    ''' Completed from adding a row after Failed has already ended the run.
    ''' </summary>
    Private mActive As Boolean


    Public Sub start(ByVal config As iTunesLibraryUpdater.Settings)
        mController = New iTunesLibraryUpdater.Controller(Me)
        mController.Start(config)
    End Sub

    Public Sub cleanStatus()
        lvStatus.Items.Clear()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnAbort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        ' The waiting row is added before Cancel is requested, and Abort is then disabled so the
        ' request is made only once.
        With lvStatus.Items.Add("Please wait...", 2)
            .SubItems.Add("Please wait...")
        End With
        mController.Cancel()
        btnAbort.Enabled = False
        lvStatus.EnsureVisible(lvStatus.Items.Count - 1)
    End Sub

    Public Sub ProgressUpdate(ByVal Percentage As Integer) Implements iTunesLibraryUpdater.Interfaces.IClient.ProgressUpdate

    End Sub

    Public Sub Completed(ByVal Cancelled As Boolean) Implements iTunesLibraryUpdater.Interfaces.IClient.Completed
        If mActive Then
            ' A cancelled run adds "Task aborted!" with icon 3, otherwise "Completed!" with icon
            ' 2, and the subitem repeats the row's text.
            With If(Cancelled, lvStatus.Items.Add("Task aborted!", 3), lvStatus.Items.Add("Completed!", 2))
                .SubItems.Add(.Text)
            End With
        End If
        mActive = False
        btnAbort.Enabled = False
        btnClose.Enabled = True
        lvStatus.EnsureVisible(lvStatus.Items.Count - 1)
    End Sub

    Public Sub Display(ByVal Text As iTunesLibraryUpdater.Interfaces.ThreadMessage) Implements iTunesLibraryUpdater.Interfaces.IClient.Display
        Dim Icon As Integer
        ' Icon indexes are FileDelete 0, Information 1, FileAdd 2 and Failure 3. Any other
        ' operation keeps the default of 0.
        Select Case Text.Operation
            Case iTunesLibraryUpdater.Interfaces.ThreadMessage.Type.FileAdd
                Icon = 2
            Case iTunesLibraryUpdater.Interfaces.ThreadMessage.Type.Information
                Icon = 1
            Case iTunesLibraryUpdater.Interfaces.ThreadMessage.Type.FileDelete
                Icon = 0
            Case iTunesLibraryUpdater.Interfaces.ThreadMessage.Type.Failure
                Icon = 3
        End Select

        With lvStatus.Items.Add(Text.Message, Icon)
            .SubItems.Add(Text.Message)
        End With
        lvStatus.EnsureVisible(lvStatus.Items.Count - 1)
    End Sub

    Public Sub Failed(ByVal e As System.Exception) Implements iTunesLibraryUpdater.Interfaces.IClient.Failed
        With lvStatus.Items.Add("Failed!", 3)
            .SubItems.Add("Failed:")
        End With
        ' The exception message goes on its own second row, with no subitem.
        lvStatus.Items.Add(e.Message, 3)
        mActive = False
        btnAbort.Enabled = False
        btnClose.Enabled = True
        lvStatus.EnsureVisible(lvStatus.Items.Count - 1)
    End Sub

    Public Sub Start(ByVal Controller As iTunesLibraryUpdater.Controller) Implements iTunesLibraryUpdater.Interfaces.IClient.Start
        mActive = True
        With lvStatus.Items.Add("Initializing engine...", 2)
            .SubItems.Add("Initializing engine...")
        End With
        btnAbort.Enabled = True
        btnClose.Enabled = False
        lvStatus.EnsureVisible(lvStatus.Items.Count - 1)
    End Sub

    Private Sub StatusDialog_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing is cancelled while a run is active. Only once the run has ended is the
        ' controller reference dropped.
        e.Cancel = mActive
        If Not mActive Then mController = Nothing
    End Sub

    Private Sub lvStatus_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvStatus.SizeChanged
        ' The column is made the list width minus the system's vertical scrollbar width, so it
        ' fits beside that scrollbar.
        lvStatus.Columns(0).Width = Me.lvStatus.Width - GetSystemMetrics(SM_CXVSCROLL)
        AlignHeader()
    End Sub

    Private Const SM_CYHSCROLL As Long = &H3&
    Private Const SM_CXVSCROLL As Long = &H2&
    Private Declare Function GetSystemMetrics Lib "user32" (ByVal nIndex As Integer) As Integer
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' At load, one extra pixel is taken off compared with the resize handler.
        lvStatus.Columns(0).Width = Me.lvStatus.Width - GetSystemMetrics(SM_CXVSCROLL) - 1
        MyBase.OnLoad(e)
    End Sub

    Private Sub AlignHeader()
        ' The label sits directly above the list view and overlaps it by one pixel (Y minus label
        ' height plus 1).
        lblLVHeader.Location = New Drawing.Point(lvStatus.Location.X, lvStatus.Location.Y - lblLVHeader.Height + 1)
        lblLVHeader.Width = lvStatus.Width
    End Sub

    Private Sub StatusDialog_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Refresh()
    End Sub

End Class
