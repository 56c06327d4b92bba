Option Strict On
Option Explicit On

Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Runs a Worker for the client on a background thread and hands the worker's messages, progress
''' and outcome on to the client. A client that is a form is called on its own UI thread.
''' </summary>
Public Class Controller
    Implements Interfaces.IController

    Private mClient As Interfaces.IClient
    Private mRunning As Boolean
    Private mPercent As Integer

    Public Sub New(ByVal client As Interfaces.IClient)
        mClient = client
    End Sub

    Public Sub Start(ByVal config As Settings)
        Dim worker As Interfaces.IWorker = New Worker(config)
        worker.Initialize(Me)
        mRunning = True
        mClient.Start(Me)

        Dim workerThread As New Thread(AddressOf worker.Start)
        workerThread.IsBackground = True
        workerThread.Start()
    End Sub

    ''' <summary>
    ''' The worker sees this through Running between its steps and ends with Completed(True).
    ''' </summary>
    Public Sub Cancel()
        mRunning = False
    End Sub

    Public ReadOnly Property Running() As Boolean Implements Interfaces.IController.Running
        Get
            Return mRunning
        End Get
    End Property

    Public Sub Display(ByVal Text As Interfaces.ThreadMessage) Implements Interfaces.IController.Display
        CallClient(Sub() mClient.Display(Text))
    End Sub

    Public Sub Failed(ByVal e As Exception) Implements Interfaces.IController.Failed
        CallClient(Sub() mClient.Failed(e))
    End Sub

    Public Sub Completed(ByVal Cancelled As Boolean) Implements Interfaces.IController.Completed
        mRunning = False
        CallClient(Sub() mClient.Completed(Cancelled))
    End Sub

    Public Sub ResetPercent() Implements Interfaces.IController.ResetPercent
        mPercent = 0
        CallClient(Sub() mClient.ProgressUpdate(mPercent))
    End Sub

    ''' <summary>
    ''' The number of steps is not known ahead, so each step adds one percent, up to 99.
    ''' </summary>
    Public Sub IncreasePercent() Implements Interfaces.IController.IncreasePercent
        If mPercent < 99 Then
            mPercent += 1
            CallClient(Sub() mClient.ProgressUpdate(mPercent))
        End If
    End Sub

    Public Sub CompletePercent() Implements Interfaces.IController.CompletePercent
        mPercent = 100
        CallClient(Sub() mClient.ProgressUpdate(mPercent))
    End Sub

    ''' <summary>
    ''' A form can take calls once its handle exists; any other client at once.
    ''' </summary>
    Public Function clientReady() As Boolean Implements Interfaces.IController.clientReady
        Dim form As Control = TryCast(mClient, Control)
        Return form Is Nothing OrElse form.IsHandleCreated
    End Function

    ''' <summary>
    ''' A form whose handle is gone (the console's form after Application.Exit) is called directly:
    ''' Mono reports InvokeRequired for it on any other thread, and Invoke would then throw.
    ''' </summary>
    Private Sub CallClient(ByVal clientCall As MethodInvoker)
        Dim form As Control = TryCast(mClient, Control)
        If form IsNot Nothing AndAlso form.IsHandleCreated AndAlso form.InvokeRequired Then
            form.Invoke(clientCall)
        Else
            clientCall()
        End If
    End Sub
End Class
