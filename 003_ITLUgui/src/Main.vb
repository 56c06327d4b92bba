Imports System.Windows.Forms
Imports iTunesLibraryUpdater

Module Main

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        'Assign event handlers for unhandled exceptions.
        'This last-chance handler will log the details of the error
        'to the event log before terminating the application.
        Dim myHandler As iTunesLibraryUpdater.DefaultExceptionHandler = New iTunesLibraryUpdater.DefaultExceptionHandler
        AddHandler Application.ThreadException, AddressOf myHandler.OnThreadException
        'Don't forget EnableVisualStyles or your GUI won't look good.
        Application.EnableVisualStyles()
        Application.DoEvents()
        ' Errors that escape the message loop reach the same handler; ThreadException only covers
        ' those raised while the loop dispatches UI events.
        Try
            'Fire off our appGUI form and start processing its messages.
            Application.Run(New AppGUI(Environment.GetCommandLineArgs))
        Catch ex As Exception
            myHandler.OnGenericException(ex)
        End Try
    End Sub

End Module
