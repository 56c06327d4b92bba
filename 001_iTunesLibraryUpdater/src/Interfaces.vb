' Declares the contracts linking a client, a controller and a worker, and the message type passed
' between them. The worker gets its IController in Initialize and reports through it with
' messages, percent steps, failure and completion, while the client receives matching calls with
' progress as a percentage.
Option Strict On
Option Explicit On

Public Module Interfaces
    Public Interface IClient
        Sub Start(ByVal Controller As Controller)
        Sub Display(ByVal Text As ThreadMessage)
        Sub Failed(ByVal e As Exception)
        Sub Completed(ByVal Cancelled As Boolean)
        Sub ProgressUpdate(ByVal Percentage As Integer)
    End Interface

    Friend Interface IController
        ReadOnly Property Running() As Boolean
        Sub Display(ByVal Text As ThreadMessage)
        Sub ResetPercent()
        Sub IncreasePercent()
        Sub CompletePercent()
        Sub Failed(ByVal e As Exception)
        Sub Completed(ByVal Cancelled As Boolean)
        Function clientReady() As Boolean
    End Interface

    Friend Interface IWorker
        Sub Initialize(ByVal Controller As IController)
        Sub Start()
    End Interface

    Public Structure ThreadMessage
        Enum Type
            Information
            FileAdd
            FileDelete
            Failure
        End Enum

        Public Sub New(ByVal MessageType As Type, ByVal MessageText As String)
            _Operation = MessageType
            _Message = MessageText
        End Sub

        Private _Operation As Type
        Private _Message As String
        Public ReadOnly Property Operation() As Type
            Get
                Return _Operation
            End Get
        End Property
        Public ReadOnly Property Message() As String
            Get
                Return _Message
            End Get
        End Property
        ''' <summary>
        ''' Shadows hides Object.ToString rather than overriding it. The message text comes back
        ''' only when this is called through a ThreadMessage variable, and a call through Object
        ''' returns the type name.
        ''' </summary>
        Public Shadows Function ToString() As String
            Return (_Message)
        End Function
    End Structure
End Module
