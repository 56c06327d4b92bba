' Dialog that lets the user choose the iTunes XML database path and stores it in the Settings
' object passed to the constructor. On load it shows the stored path and selects automatic mode
' when that path equals the default; otherwise it selects manual mode. Automatic mode locks the
' text box to the default path, and manual mode unlocks it for typing or browsing. The path is
' written back only on OK, after a confirmation prompt if the file is missing; Cancel closes
' without saving.
Partial Public Class XMLOptions

    ''' <summary>
    ''' Settings supplied by the caller; only btnOK_Click writes the chosen path into it.
    ''' </summary>
    Private mConfiguration As iTunesLibraryUpdater.Settings

    Public Sub New(ByVal configuration As iTunesLibraryUpdater.Settings)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.mConfiguration = configuration
        iTunesLibraryUpdater.GenericProcs.setFormToFlatStyle(Me)

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub XMLOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtXMLFile.Text = Me.mConfiguration.iTunesXMLDB
        ' Any other stored path, including an empty one, selects manual mode; setting Checked
        ' raises the matching CheckedChanged handler, which sets the ReadOnly state.
        If Me.txtXMLFile.Text.Equals(iTunesLibraryUpdater.GenericProcs.getDefaultXMLPath) Then Me.rbAuto.Checked = True Else Me.rbManual.Checked = True

        Me.tooltip.SetToolTip(Me.rbAuto, "Determines the path to the iTunes XML database automatically.")
        Me.tooltip.SetToolTip(Me.rbManual, "If the the automatic options fails, you have to specify the path to the iTunes XML database manually to enable the cleaning modes.")
        Me.tooltip.SetToolTip(Me.btnBrowse, "Browse for folder...")
    End Sub

    Private Sub rbAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAuto.CheckedChanged
        If Me.rbAuto.Checked Then
            Me.txtXMLFile.ReadOnly = True
            ' Replaces any path typed earlier; switching back to manual keeps this default text as
            ' the starting value.
            Me.txtXMLFile.Text = iTunesLibraryUpdater.GenericProcs.getDefaultXMLPath
        End If
    End Sub

    Private Sub rbManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbManual.CheckedChanged
        If Me.rbManual.Checked Then Me.txtXMLFile.ReadOnly = False
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not My.Computer.FileSystem.FileExists(txtXMLFile.Text) Then
            Dim mResult As MsgBoxResult = MsgBox("The file was not found! If you proceed now, cleaning mode will not work. Save anyhow?", MsgBoxStyle.YesNo, "File not found")
            ' Answering No keeps the dialog open with the settings unchanged; Yes saves the
            ' missing path anyway.
            If mResult = MsgBoxResult.No Then Exit Sub
        End If
        Me.mConfiguration.iTunesXMLDB = Me.txtXMLFile.Text
        Me.Close()
    End Sub

    Private Sub txtXMLFile_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtXMLFile.Leave
        ' An empty message clears the error icon; this is only a visual hint and does not block
        ' OK.
        If Not My.Computer.FileSystem.FileExists(txtXMLFile.Text) Then Me.ErrorProvider1.SetError(txtXMLFile, "File not found!") Else Me.ErrorProvider1.SetError(txtXMLFile, "")
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' Browsing always starts in the default path's folder, whatever the text box currently
        ' holds.
        Me.dlgFileOpen.InitialDirectory = IO.Path.GetDirectoryName(iTunesLibraryUpdater.GenericProcs.getDefaultXMLPath)
        If Me.dlgFileOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtXMLFile.Text = Me.dlgFileOpen.FileName
        End If
    End Sub
End Class
