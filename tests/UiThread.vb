Imports System.Threading

''' <summary>
''' Runs the tests' code on one UI thread with its own message loop, as the program runs its
''' forms, answers the message boxes the program shows, keeping their texts, and accepts its file
''' dialogs with the file name set beforehand.
''' </summary>
Public Module UiThread

    Private marshal As Control
    Private ReadOnly answers As New Queue(Of DialogResult)
    Private WithEvents watcher As System.Windows.Forms.Timer
    Private loopFailure As Exception

    ''' <summary>The texts of the message boxes shown since the last Run.</summary>
    Public ReadOnly Messages As New List(Of String)

    Public Sub Run(action As Action, ParamArray replies() As DialogResult)
        SyncLock Messages
            If marshal Is Nothing Then Start()
            Dim failure As Exception = Nothing
            marshal.Invoke(New MethodInvoker(Sub()
                                                 Messages.Clear()
                                                 answers.Clear()
                                                 For Each reply In replies
                                                     answers.Enqueue(reply)
                                                 Next
                                                 Try
                                                     action()
                                                 Catch ex As Exception
                                                     failure = ex
                                                 End Try
                                             End Sub))
            If failure Is Nothing Then failure = loopFailure
            loopFailure = Nothing
            If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
        End SyncLock
    End Sub

    ''' <summary>Lets the UI thread handle its pending messages and timers for a while.</summary>
    Public Sub Pump(milliseconds As Integer)
        Dim until = Date.Now.AddMilliseconds(milliseconds)
        Do While Date.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Xvfb starts afresh when its last client leaves, and Windows Forms under Mono leaves
    ''' once as it starts: a connection held for the whole run keeps the display there.</summary>
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (name As IntPtr) As IntPtr

    Private Sub Start()
        XOpenDisplay(IntPtr.Zero)
        Dim ready As New ManualResetEvent(False)
        Dim ui As New Thread(Sub()
                                 marshal = New Control()
                                 marshal.CreateControl()
                                 watcher = New System.Windows.Forms.Timer With {.Interval = 50}
                                 watcher.Start()
                                 ready.Set()
                                 Do
                                     Try
                                         Application.Run()
                                     Catch ex As Exception When Not TypeOf ex Is ThreadAbortException
                                         loopFailure = ex   ' thrown by a timer between runs: the next run fails with it
                                     End Try
                                 Loop
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        ready.WaitOne()
    End Sub

    Private Sub watcher_Tick(sender As Object, e As EventArgs) Handles watcher.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
            ElseIf f.GetType().Name = "DialogForm" AndAlso f.Visible Then
                f.AcceptButton.PerformClick()
            End If
        Next
    End Sub
End Module
