Imports System.IO
Imports System.Threading
Imports ITLUgui
Imports iTunesLibraryUpdater
Imports Xunit

''' <summary>
''' The status dialog's Abort, the XML database options, About, and the last-chance handler.
''' </summary>
Public Class DialogTests
    Inherits Ui

    ''' <summary>
    ''' The folder holding a.mp3 is real because MakeFile created it inside the scratch folder, and
    ''' addNewFiles is on, so the run has work to do.
    ''' </summary>
    <Fact>
    Public Sub AbortCancelsTheRunAndOnlyThenMayTheDialogClose()
        Dim config As New Settings With {.addNewFiles = True}
        config.localDirectories.Add(Path.GetDirectoryName(MakeFile("Music/a.mp3")))
        Dim status As New StatusDialog
        status.cleanStatus()
        status.start(config)
        Dim closing As New ComponentModel.CancelEventArgs

        ' OnClosing is raised through reflection before the window shows. While the run is live,
        ' the dialog must answer by setting Cancel, so it stays open.
        Raise(status, "OnClosing", closing)
        Assert.True(closing.Cancel)
        ' Abort is clicked through OnClick for the same reason: the window is not shown yet. Show
        ' and WaitFor then pump messages until Close becomes enabled, which marks the end of the
        ' run.
        Raise(status.btnAbort, "OnClick", EventArgs.Empty)
        status.Show()
        WaitFor(Function() status.btnClose.Enabled)

        ' The list keeps one column. Its second item, index 1, is the "Please wait..." line, and
        ' its last line must report the abort.
        Assert.Equal(1, status.lvStatus.Columns.Count)
        Assert.Equal("Please wait...", status.lvStatus.Items(1).Text)
        Assert.Equal("Task aborted!", status.lvStatus.Items(status.lvStatus.Items.Count - 1).Text)
        Assert.False(status.btnAbort.Enabled)
        ' An aborted run must leave no file at the path held in config.iTunesXMLDB.
        Assert.False(File.Exists(config.iTunesXMLDB))
        status.btnClose.PerformClick()
        Assert.False(status.Visible)
    End Sub

    <Fact>
    Public Sub FailedRunShowsItsMessageAndLetsTheDialogClose()
        ' MalformedDatabase gives a library whose Track ID reads "one", so cleaning against it
        ' fails while reading the number.
        Dim status As New StatusDialog
        status.start(MalformedDatabase())
        status.Show()
        WaitFor(Function() status.btnClose.Enabled)

        ' The lines are collected as plain text, so these checks depend only on what was shown,
        ' not on where.
        Dim lines As String() = (From item As ListViewItem In status.lvStatus.Items Select item.Text).ToArray
        Assert.Contains("Failed!", lines)
        ' The exact message of the conversion error must reach the list, next to "Failed!".
        Assert.Contains("Conversion from string ""one"" to type 'Integer' is not valid.", lines)
        Assert.False(status.btnAbort.Enabled)
    End Sub

    <Fact>
    Public Sub XMLOptionsKeepAPathOnlyByOK()
        ' library.xml is an existing file to pick. A file also exists at the default place under
        ' the scratch My Music.
        Dim library As String = MakeFile("library.xml")
        MakeFile("Music/iTunes/iTunes Music Library.xml")
        Dim config As New Settings
        ' A fresh Settings opens in automatic mode, with a read-only path box.
        Dim options As XMLOptions = Shown(New XMLOptions(config))
        Assert.True(options.rbAuto.Checked And options.txtXMLFile.ReadOnly)

        options.rbManual.Checked = True
        options.dlgFileOpen.FileName = library
        ' Answer is armed before the click because the file dialog's ShowDialog blocks until a
        ' button closes it. FileName was set first, so Open returns the library.
        Answer("Open")
        options.btnBrowse.PerformClick()
        Assert.Equal(library, options.txtXMLFile.Text)
        ' Cancel must leave config at the default XML path, even though the box showed the chosen
        ' file.
        options.btnCancel.PerformClick()
        Assert.Equal(GenericProcs.getDefaultXMLPath, config.iTunesXMLDB)

        options = Shown(New XMLOptions(config))
        options.rbManual.Checked = True
        options.txtXMLFile.Text = library
        options.btnOK.PerformClick()
        Assert.Equal(library, config.iTunesXMLDB)
        Assert.False(options.Visible)

        ' Reopening shows the stored manual choice. Switching back to automatic and pressing OK
        ' restores the default path.
        options = Shown(New XMLOptions(config))
        Assert.True(options.rbManual.Checked)
        options.rbAuto.Checked = True
        options.btnOK.PerformClick()
        Assert.Equal(GenericProcs.getDefaultXMLPath, config.iTunesXMLDB)
    End Sub

    <Fact>
    Public Sub XMLOptionsAskBeforeKeepingAMissingFile()
        ' none.xml is never created, so the manual path names a missing file.
        Dim missing As String = Path.Combine(Root, "none.xml")
        Dim config As New Settings
        Dim options As XMLOptions = Shown(New XMLOptions(config))
        options.rbManual.Checked = True
        options.txtXMLFile.Text = missing

        ' Answering No to the prompt keeps the window open and config unchanged. A second OK,
        ' answered Yes, keeps the missing path.
        Answer("No")
        options.btnOK.PerformClick()
        Assert.True(options.Visible)
        Assert.Equal(GenericProcs.getDefaultXMLPath, config.iTunesXMLDB)
        Answer("Yes")
        options.btnOK.PerformClick()

        Assert.Equal(missing, config.iTunesXMLDB)
        Assert.False(options.Visible)
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionAndCloses()
        Dim about As About = Shown(New About)

        Assert.Equal(Application.ProductVersion, about.lblVersion.Text)
        about.btnClose.PerformClick()
        Assert.False(about.Visible)
    End Sub

    <Fact>
    Public Sub ThreadExceptionIsLoggedAndEndsTheApplication()
        Dim window As About = Shown(New About)

        ' The handler is called directly with no sender. Afterwards the open window is gone, and
        ' the message is in the event log that Scratch pointed at the scratch folder.
        Call New DefaultExceptionHandler().OnThreadException(Nothing, New ThreadExceptionEventArgs(New InvalidOperationException("broken on the UI thread")))

        Assert.False(window.Visible)
        Assert.Contains("broken on the UI thread", EventLogText())
    End Sub
End Class
