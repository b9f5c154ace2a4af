Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's forms live on one thread of their own, as in the program, where VB keeps the
''' default form instances per thread. Tests run their steps there through Ui.Do. Each message box
''' the steps raise is answered and its text recorded in Messages; every other modal dialog is
''' handed to the test's dialog step, or closed when there is none.
''' </summary>
Public Module Ui
    Public ReadOnly Messages As New List(Of String)
    Private Host As Control
    Private Stuck As Boolean
    Private Answer As MsgBoxResult
    Private Dialog As Action(Of Form)
    Private ReadOnly Handled As New HashSet(Of Form)

    ''' <summary>
    ''' The program's default form instances (its My.Forms), on the thread the steps run on.
    ''' </summary>
    Friend ReadOnly Property Forms As IxdeNor.My.MyProject.MyForms
        Get
            Return IxdeNor.My.MyProject.Forms
        End Get
    End Property

    Public Sub [Do](steps As Action, Optional answer As MsgBoxResult = MsgBoxResult.Ok, Optional dialog As Action(Of Form) = Nothing)
        If Host Is Nothing Then
            ' The program finds its files by appending names to its base folder, which the test
            ' host gives without the closing separator the program's own start gives.
            Dim setup = GetType(AppDomain).GetProperty("SetupInformationNoCopy", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(AppDomain.CurrentDomain)
            setup.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/"
            Dim ready As New ManualResetEvent(False)
            Dim uiThread As New Thread(Sub()
                                           ' An error the program leaves unhandled is recorded, not shown.
                                           AddHandler Application.ThreadException, Sub(o, e) Messages.Add(e.Exception.ToString())
                                           Host = New Control()
                                           Host.CreateControl()
                                           Dim timer As New Windows.Forms.Timer With {.Interval = 100}
                                           AddHandler timer.Tick, AddressOf CloseModals
                                           timer.Start()
                                           ready.Set()
                                           Application.Run()
                                       End Sub)
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
            ready.WaitOne()
        End If
        ' A step may itself call Do, for a dialog inside a job: it runs at once, on this thread,
        ' keeping the messages so far, and the outer steps get their answer and dialog back.
        If Not Host.InvokeRequired Then
            Dim outerAnswer = Ui.Answer, outerDialog = Ui.Dialog
            Ui.Answer = answer
            Ui.Dialog = dialog
            Try
                steps()
            Finally
                Ui.Answer = outerAnswer
                Ui.Dialog = outerDialog
            End Try
            Return
        End If
        Messages.Clear()
        Ui.Answer = answer
        Ui.Dialog = dialog
        ' A window left open that nothing closes would hold the thread for good: the test then
        ' fails after ten minutes, and so does every later one at once.
        If Stuck Then Throw New TimeoutException("an earlier test left the program's window thread waiting")
        Dim run = Host.BeginInvoke(steps)
        If Not run.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(10)) Then
            Stuck = True
            Throw New TimeoutException("the steps did not finish: " & String.Join(" | ", Messages))
        End If
        Host.EndInvoke(run)
    End Sub

    ''' <summary>
    ''' Lets the forms run (workers, timers) until done is true or the seconds are up.
    ''' </summary>
    Public Function WaitUntil(done As Func(Of Boolean), Optional seconds As Integer = 60) As Boolean
        Dim limit = Date.Now.AddSeconds(seconds)
        Do Until done() OrElse Date.Now > limit
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return done()
    End Function

    Private Sub CloseModals(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Handled.Contains(f) Then Continue For
            ' Only once shown: a Load that calls DoEvents lets this timer tick before then.
            If Not CBool(GetType(Form).GetField("shown_raised", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)) Then Continue For
            Handled.Add(f)
            ' A dialog closed is hidden, not disposed: shown again, it is handled again.
            AddHandler f.FormClosed, Sub() Handled.Remove(f)
            Dim text = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            If text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(f)))
                f.DialogResult = CType(Answer, DialogResult)
            ElseIf Dialog IsNot Nothing Then
                f.BeginInvoke(Dialog, f)
            Else
                f.Close()
            End If
        Next
    End Sub
End Module
