Imports System.Reflection

' WinForms wants one thread at a time here, so the tests run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the dialogs that the code under test shows, so that no test waits on one: a timer on
''' the test's own thread, which the dialog's message loop keeps running, hands each shown modal
''' form to the answer (by default it is closed) once, and keeps its caption.
''' </summary>
Public NotInheritable Class DialogAnswerer
    Implements IDisposable

    Private ReadOnly ticker As New Timer()
    Private ReadOnly answered As New HashSet(Of Form)
    Public ReadOnly Captions As New List(Of String)

    Public Sub New(Optional ByVal answer As Action(Of Form) = Nothing)
        ticker.Interval = 20
        AddHandler ticker.Tick, Sub(sender, e)
                                    For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If dialog.Modal AndAlso dialog.Visible AndAlso answered.Add(dialog) Then
                                            Captions.Add(dialog.Text)
                                            If answer Is Nothing Then dialog.Close() Else answer(dialog)
                                        End If
                                    Next
                                End Sub
        ticker.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Dispose()
    End Sub
End Class

Public Module ControlInput
    ''' <summary>
    ''' Calls a control's protected On... method with the arguments that the window system would
    ''' bring, so its own handlers run.
    ''' </summary>
    Public Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {args})
    End Sub

    Public Function LeftButton(ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function
End Module
