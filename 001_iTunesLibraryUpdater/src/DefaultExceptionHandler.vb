Option Strict On
Option Explicit On

Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Last-chance handler: logs the details of an error to the event log.
''' </summary>
Public Class DefaultExceptionHandler
    Private Const EventSource As String = "iTunes Library Updater"

    Public Sub OnGenericException(ByVal ex As Exception)
        EventLog.WriteEntry(EventSource, ex.ToString, EventLogEntryType.Error)
    End Sub

    ''' <summary>
    ''' Handles Application.ThreadException: logs the error, then ends the application.
    ''' </summary>
    Public Sub OnThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        OnGenericException(e.Exception)
        Application.Exit()
    End Sub
End Class
