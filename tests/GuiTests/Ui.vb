Imports System.Reflection
Imports System.Threading
Imports Xunit

''' <summary>
''' A scratch folder per test that holds My Music, so the iTunes stand-in keeps its library there;
''' and the means to drive the program's forms as a person would, under Xvfb.
''' </summary>
Public MustInherit Class Ui
    Inherits Scratch

    Public Overrides Sub Dispose()
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToArray
            open.Dispose()
        Next
        FreeEngine()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Clicks the button with the given text on the next window that opens, once ready says it
    ''' may: the way to answer a modal dialog, whose ShowDialog only returns when it closes.
    ''' </summary>
    Protected Shared Sub Answer(ByVal buttonText As String, Optional ByVal ready As Func(Of Form, Boolean) = Nothing)
        Dim known As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToArray
                                       Dim button As Button = FindButton(dialog, buttonText)
                                       If known.Contains(dialog) OrElse Not dialog.Visible OrElse button Is Nothing Then Continue For
                                       If ready IsNot Nothing AndAlso Not ready(dialog) Then Continue For
                                       timer.Dispose()
                                       button.PerformClick()
                                       Return
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Private Shared Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each child As Control In parent.Controls
            If TypeOf child Is Button AndAlso child.Text.Replace("&", "") = text Then Return CType(child, Button)
            Dim found As Button = FindButton(child, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Pumps the message loop until the condition holds.
    ''' </summary>
    Protected Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(30)
        Do Until condition()
            Assert.True(Date.Now < deadline, "timed out")
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Raises an event of the control as Windows Forms does, through its On... method: a key
    ''' released, or a click that must come before the window shows.
    ''' </summary>
    Protected Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        target.GetType.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(target, {e})
    End Sub

    Protected Shared Function Shown(Of T As Form)(ByVal window As T) As T
        window.Show()
        Application.DoEvents()
        Return window
    End Function
End Class
