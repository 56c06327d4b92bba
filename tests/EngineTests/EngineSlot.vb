Imports System.Threading

''' <summary>
''' A finished worker keeps the engine's named semaphore until it is collected, as AppGUI collects
''' after each run. Mono's conservative collector may keep a finished worker alive for long, so a
''' test that still finds the slot taken after collecting gives it back itself.
''' </summary>
Public Module EngineSlot
    Public Sub Free()
        For attempt As Integer = 1 To 20
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            Using engine As New Semaphore(1, 1, "iTLU")
                If engine.WaitOne(0) OrElse attempt = 20 Then
                    engine.Release()
                    Return
                End If
            End Using
            Thread.Sleep(50)
        Next
    End Sub
End Module
