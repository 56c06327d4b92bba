' Main settings window for the updater. It keeps a Settings object in step with the controls:
' ReadConfiguration copies config into the checkboxes, extension box and location list, and
' WriteConfiguration copies the controls back. Every path that hands config on or writes it to
' disk (Start, Save profile) calls WriteConfiguration first. A profile can be loaded from the
' command line in the constructor or through Open profile, and either way config is replaced as a
' whole. Start passes config to a modal StatusDialog, and the XML settings dialog gets the same
' config object.
Imports iTunesLibraryUpdater

Public Class AppGUI
    Inherits Windows.Forms.Form

    ''' <summary>
    ''' The one Settings instance the controls mirror. A loaded profile replaces this reference
    ''' rather than copying values into it.
    ''' </summary>
    Private config As Settings = New Settings
    Private Const SM_CYCAPTION As Long = 4
    ''' <summary>
    ''' Holds the form size taken in the constructor. AppGUI_Load reapplies its Height after fixing
    ''' the size limits.
    ''' </summary>
    Private WindowHeight As Size

    Private Declare Ansi Function GetSystemMetrics Lib "user32" (ByVal nIndex As Integer) As Integer

    ''' <summary>
    ''' The profile path is read from index 1, so at least two arguments are needed; for example
    ''' {"app.exe", "D:\my.itlu"} loads D:\my.itlu and a single argument loads nothing.
    ''' </summary>
    Public Sub New(ByVal arguments() As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        If OSFeature.Feature.IsPresent(OSFeature.Themes) Then
            GenericProcs.setFormToFlatStyle(Me)
        End If

        'Add any initialization after the InitializeComponent() call.
        ' The designed height, which AppGUI_Load keeps as the only height.
        WindowHeight = Size
        lblFooterText.Text = "Ready"

        If arguments.Length >= 2 Then
            'First argument has to be the path of the app
            Dim profilePath As String, loaded As Settings = New Settings
            profilePath = arguments(1)
            ' Loading is called on a fresh Settings, and its result replaces config only when it
            ' isn't Nothing. Otherwise the defaults stay and the footer reports an invalid
            ' profile.
            loaded = loaded.LoadConfigFromFile(profilePath)
            If Not IsNothing(loaded) Then
                config = loaded
                lblFooterText.Text = "Loaded profile from " & profilePath
                Console.WriteLine()
            Else
                lblFooterText.Text = "Invalid profile"
            End If
        End If

        'Read and parse config
        ReadConfiguration()
    End Sub

    ''' <summary>
    ''' Copies every config field into its control, inside SuspendLayout/ResumeLayout so the layout
    ''' is recalculated once. Changing chkCleanOrphanedFiles here can raise CheckedChanged, which
    ''' enables or disables the clean-mode group to match.
    ''' </summary>
    Private Sub ReadConfiguration()
        'Set all the checkboxes according to the config
        Me.SuspendLayout()
        txtExtension.Text = config.musicExtensionPattern
        chkAddNewFiles.Checked = config.addNewFiles
        chkCleanOrphanedFiles.Checked = config.cleanITunesDB
        chkCleanLocalOnly.Checked = config.cleanLocalOnly
        chkCleanSynchro.Checked = config.cleanSynchro
        chkCloseITunes.Checked = config.closeITunes
        chkRecursiveScan.Checked = config.recurseSubDir
        chkUpdateTrackinfo.Checked = config.updateTrackinfo
        chkUpdateIpod.Checked = config.updateIPod
        txtExtension.Text = config.musicExtensionPattern

        'Add the locations in config to lstLocations
        lstLocations.Items.Clear()
        ' The list is cleared first, so after loading a profile it shows exactly that profile's
        ' directories.
        lstLocations.Items.AddRange(config.localDirectories.ToArray)

        Me.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Inverse of ReadConfiguration. It must run before config is used, otherwise checkbox and list
    ''' edits made since the last load would be lost.
    ''' </summary>
    Private Sub WriteConfiguration()
        'Set all config values according to the checkboxes 
        config.addNewFiles = chkAddNewFiles.Checked
        config.cleanITunesDB = chkCleanOrphanedFiles.Checked
        config.cleanLocalOnly = chkCleanLocalOnly.Checked
        config.cleanSynchro = chkCleanSynchro.Checked
        config.closeITunes = chkCloseITunes.Checked
        config.recurseSubDir = chkRecursiveScan.Checked
        config.updateTrackinfo = chkUpdateTrackinfo.Checked
        config.updateIPod = chkUpdateIpod.Checked
        config.musicExtensionPattern = txtExtension.Text

        ' Rebuilt from the list box rather than merged, so locations removed in the UI also
        ' disappear from config.
        With config.localDirectories
            .Clear()
            .AddRange(lstLocations.Items)
        End With

    End Sub


    ''' <summary>
    ''' The order matters: controls go into config, config goes to the dialog, the dialog is centred
    ''' and then shown modally.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim dlgStatus As New StatusDialog()

        WriteConfiguration()

        dlgStatus.start(config)

        With Me.DesktopLocation
            ' Centres the dialog over this form; e.g. a 600x400 form at (100,100) and a 300x200
            ' dialog give (100+150, 100+100) = (250,200).
            dlgStatus.SetDesktopLocation(.X + CInt((Me.Width - dlgStatus.Width) / 2), .Y + CInt((Me.Height - dlgStatus.Height) / 2))
        End With
        ' Manual placement makes the dialog keep the location set just above instead of choosing
        ' its own.
        dlgStatus.StartPosition = FormStartPosition.Manual


        lblFooterText.Text = "Processing..."
        ' Blocks until the status dialog closes, so "Ready" below is set only after processing
        ' ends.
        dlgStatus.ShowDialog(Me)
        dlgStatus = Nothing
        ' Collects, waits for finalizers, then collects again, so objects released by those
        ' finalizers are reclaimed too.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
        lblFooterText.Text = "Ready"
    End Sub

    Private Sub btnAddLocation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddLocation.Click
        ' Empty input is ignored and the text box is left as it is.
        If txtLocation.Text = "" Then Exit Sub
        ' FindStringExact returns -1 when no item matches, and it ignores case, so "C:\Music" and
        ' "c:\music" count as the same entry. A duplicate isn't added, but the text box is still
        ' cleared.
        If lstLocations.FindStringExact(txtLocation.Text) <= -1 Then
            lstLocations.Items.Add(txtLocation.Text)
            ' The error icon sits on the whole list and shows only the result for the path just
            ' added; a valid add clears a previous warning.
            If Not GenericProcs.pathExists(txtLocation.Text) Then
                pathError.SetIconAlignment(lstLocations, ErrorIconAlignment.TopLeft)
                pathError.SetError(lstLocations, "Invalid path")
            Else
                pathError.SetIconAlignment(lstLocations, ErrorIconAlignment.TopLeft)
                pathError.SetError(lstLocations, "")
            End If
            btnRemoveLocation.Enabled = (lstLocations.SelectedIndex >= 0)
        End If
        txtLocation.Text = ""
    End Sub

    Private Sub btnRemoveLocation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveLocation.Click
        ' Selected items are removed from the highest index down, so earlier removals don't shift
        ' indices still to be used; with 1 and 3 selected, 3 goes first, then 1.
        If lstLocations.SelectedIndex >= 0 Then
            pathError.SetError(lstLocations, "")
            For i As Integer = lstLocations.SelectedIndices.Count - 1 To 0 Step -1
                lstLocations.Items.RemoveAt(lstLocations.SelectedIndices(i))
            Next
            btnRemoveLocation.Enabled = (lstLocations.SelectedIndex >= 0)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the location box acts like the Add button.
    ''' </summary>
    Private Sub txtLocation_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLocation.KeyUp
        If e.KeyValue = Keys.Enter Then
            btnAddLocation_Click(Me, New EventArgs)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Swallows the carriage return from Enter so the text box doesn't process it as typed input;
    ''' KeyUp above does the adding.
    ''' </summary>
    Private Sub txtLocation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLocation.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
        End If
    End Sub

    Private Sub lstLocations_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLocations.SelectedIndexChanged
        btnRemoveLocation.Enabled = (lstLocations.SelectedIndex >= 0)
    End Sub

    ''' <summary>
    ''' Delete in the list runs the same removal as the Remove button.
    ''' </summary>
    Private Sub lstLocations_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstLocations.KeyUp
        If e.KeyValue = Keys.Delete Then
            btnRemoveLocation_Click(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' A chosen folder goes through the normal add path, so the duplicate and path checks apply to
    ''' it as well.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        dlgFolder.Description = "Please select a location with media content."

        Dim ret As DialogResult = dlgFolder.ShowDialog(Me)

        If ret = DialogResult.OK Then
            txtLocation.Text = dlgFolder.SelectedPath
            btnAddLocation_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Splits the location box text on spaces outside double quotes and trims spaces and quotes
    ''' from each token. For "C:\My Music" D:\x the space inside the quotes is skipped, giving C:\My
    ''' Music and D:\x. The last character always ends a token.
    ''' </summary>
    Private Sub ParsePaths(ByVal paths As String, ByRef output As ListBox.ObjectCollection)
        Dim inQuotes As Boolean, c As String, tokenStart As Integer
        For i As Integer = 0 To txtLocation.Text.Length - 1
            c = txtLocation.Text.Substring(i, 1)
            If c.Equals("""") Then
                inQuotes = Not inQuotes
            End If
            If (Not inQuotes AndAlso c.Equals(" ")) OrElse i = txtLocation.Text.Length - 1 Then
                output.Add(txtLocation.Text.Substring(tokenStart, i - tokenStart + 1).Trim.Trim(""""c))
                tokenStart = i + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' The clean modes and the XML settings only matter while orphan cleaning is enabled, so their
    ''' controls follow that checkbox.
    ''' </summary>
    Private Sub chkCleanOrphanedFiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCleanOrphanedFiles.CheckedChanged
        gpbCleanModes.Enabled = chkCleanOrphanedFiles.Checked
        btnXMLSettings.Enabled = chkCleanOrphanedFiles.Checked
    End Sub


    Private Sub AppGUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'allocate tooltips for the components
        tooltip.SetToolTip(chkCleanOrphanedFiles, "Entries in the iTunes library to files that are not found anymore will be deleted out of iTunes.")
        tooltip.SetToolTip(chkAddNewFiles, "New media files will be added to your iTunes library.")
        tooltip.SetToolTip(chkRecursiveScan, "Files in the roots of your locations and all their subdirectories will be processed.")
        tooltip.SetToolTip(chkUpdateIpod, "Updates iPod after updating your library.")
        tooltip.SetToolTip(chkCloseITunes, "Closes iTunes after updating your library.")
        tooltip.SetToolTip(chkCleanLocalOnly, "Only invalid entries in the iTunes library that were stored on local hard disc drives will be deleted.")
        tooltip.SetToolTip(chkCleanSynchro, "Entries in the iTunes library that are still valid but not in one of the locations you specified will be removed.")
        tooltip.SetToolTip(chkUpdateTrackinfo, "Track information of entries in the iTunes library will be updated with the meta information stored in the media files.")
        tooltip.SetToolTip(txtExtension, "Enter a list of file extensions you want to add to iTunes. You should only supply extensions that iTunes supports. Use space as seperator.")
        tooltip.SetToolTip(txtLocation, "Enter a location where to search for media files. Use the add button or press enter to add it to the list below.")
        tooltip.SetToolTip(btnStart, "Start updating iTunes library.")
        tooltip.SetToolTip(btnBrowse, "Browse for folder...")

        'set min-/max width
        MinimumSize = New System.Drawing.Size(600, Me.Height)
        ' Minimum and maximum share the current height, so only the width can change, between 600
        ' and 1280.
        MaximumSize = New System.Drawing.Size(1280, Me.Height)

        ' Restores the height captured in the constructor.
        Height = WindowHeight.Height

        'don't draw caption/shadow title
        npMain.ShowCaptions = False

    End Sub

    ''' <summary>
    ''' Receives the current config object. WriteConfiguration isn't called first, so control
    ''' changes not yet written are not in config at this point.
    ''' </summary>
    Private Sub btnXMLSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXMLSettings.Click
        Dim dlgxml As XMLOptions = New XMLOptions(config)
        dlgxml.ShowDialog(Me)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnOpenProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenProfile.Click

        'Prepare open dialog 
        With dlgOpenFile
            ' Limits the choice to one existing .itlu file.
            .AddExtension = True
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "itlu"
            .DereferenceLinks = True
            .Filter = "iTLU Profiles (*.itlu)|*.itlu"
            .FilterIndex = 1
            .Multiselect = False
            .ValidateNames = True
            .Title = "Open profile"
            .ShowHelp = False
        End With

        ' Only a successful load leaves through Exit Sub. A Nothing result, any caught exception
        ' or a missing file all fall through to the "Error opening profile" status; a Nothing
        ' result shows no message box.
        If dlgOpenFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            lblFooterText.Text = "Open profile"
            Cursor.Current = Cursors.WaitCursor
            'proceed to loading file
            If My.Computer.FileSystem.FileExists(dlgOpenFile.FileName) Then
                Try
                    'load settings
                    Dim vals As Settings = config.LoadConfigFromFile(dlgOpenFile.FileName)
                    If Not IsNothing(vals) Then
                        config = vals
                        ' Refreshes every control from the newly loaded config.
                        ReadConfiguration()

                        'inform user  
                        lblFooterText.Text = "Loaded profile from " & dlgOpenFile.FileName

                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If

                Catch ex1 As InvalidOperationException
                    'catch serialization error
                    MsgBox("The profile isn't valid.", _
                                    MsgBoxStyle.Exclamation, "Open profile")
                Catch ex2 As IO.IOException
                    'catch file errors
                    MsgBox("Error accessing the file: " & ex2.Message, MsgBoxStyle.Exclamation, _
                                    "Open profile")

                Catch ex3 As UnauthorizedAccessException
                    'catch file security issues
                    MsgBox("Access to the file was denied.", MsgBoxStyle.Exclamation, _
     "Open profile")
                Catch ex4 As Exception
                    'catch unhandled exception
                    MsgBox("Profile couldn't be opened: " & ex4.Message, MsgBoxStyle.Exclamation, _
     "Open profile")
                End Try

            Else
                MsgBox("The profile couldn't be found.", MsgBoxStyle.Exclamation, "Open profile")
            End If
            lblFooterText.Text = "Error opening profile"

            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Writes the current control state into config before saving, so the file matches what the
    ''' window shows.
    ''' </summary>
    Private Sub btnSaveProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveProfile.Click
        'Prepare save dialog
        With dlgSaveFile
            .AddExtension = True
            .CheckPathExists = True
            .DefaultExt = "itlu"
            .DereferenceLinks = True
            .Filter = "iTLU Profiles (*.itlu)|*.itlu"
            .FilterIndex = 1
            .Title = "Save profile"
            .ValidateNames = True
            .ShowHelp = False
        End With

        ' Only IO and access errors are caught here; other exceptions from saving are not handled
        ' in this method.
        If dlgSaveFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            lblFooterText.Text = "Save profile"
            Cursor.Current = Cursors.WaitCursor
            'write config
            Try
                WriteConfiguration()
                config.SaveConfigToFile(dlgSaveFile.FileName)
                lblFooterText.Text = "Profile saved to " & dlgSaveFile.FileName
            Catch ex1 As IO.IOException
                'catch file errors
                MsgBox("Error while writing to the file: " & ex1.Message, MsgBoxStyle.Exclamation, _
                                "Save profile")
            Catch ex2 As UnauthorizedAccessException
                'catch file access errors
                MsgBox("Error while accessing the file: " & ex2.Message, MsgBoxStyle.Exclamation, _
                                "Save profile")
            End Try

            ' Reached after both a successful save and a caught failure, so the wait cursor is
            ' always reset.
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        'show about window
        Dim dlgAbout As About = New About

        dlgAbout.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The same reverse-order removal as btnRemoveLocation_Click, run from the context menu.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        'delete the selected items from the location list
        If lstLocations.SelectedIndex >= 0 Then
            pathError.SetError(lstLocations, "")
            For i As Integer = lstLocations.SelectedIndices.Count - 1 To 0 Step -1
                lstLocations.Items.RemoveAt(lstLocations.SelectedIndices(i))
            Next
            btnRemoveLocation.Enabled = (lstLocations.SelectedIndex >= 0)
        End If
    End Sub

    ''' <summary>
    ''' Sets the Delete menu entry on every mouse press in the list, so it reflects the selection at
    ''' that moment.
    ''' </summary>
    Private Sub lstLocations_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstLocations.MouseDown
        'enable the context menu entry depending on the selection
        DeleteToolStripMenuItem.Enabled = (lstLocations.SelectedItems.Count > 0)
    End Sub
End Class
