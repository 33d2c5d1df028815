Imports System.Reflection

''' <summary>
''' Steps played on the program's screens from a timer, which also ticks inside the program's modal
''' screens and message boxes: each step waits until its condition holds, then acts.
''' </summary>
Public Class Script

    Private ReadOnly mSteps As New List(Of KeyValuePair(Of Func(Of Boolean), Action))
    Private mintNext As Integer
    Private mintStarted As Integer
    Private mintDone As Integer
    Private mblnAnswerAlways As Boolean
    Private WithEvents mTimer As New Timer With {.Interval = 30}
    Private ReadOnly mWatch As New Diagnostics.Stopwatch
    ' Steps are posted through this control, so that a step that opens a modal screen does not hold the timer.
    Private ReadOnly mInvoker As New Control

    Public Function Wait(ByVal cond As Func(Of Boolean), ByVal act As Action) As Script
        mSteps.Add(New KeyValuePair(Of Func(Of Boolean), Action)(cond, act))
        Return Me
    End Function

    ''' <summary>Acts on the screen of type T once it is shown.</summary>
    Public Function [On](Of T As Form)(ByVal act As Action(Of T)) As Script
        Return Wait(Function() Shown(Of T)() IsNot Nothing, Sub() act(Shown(Of T)()))
    End Function

    ''' <summary>Acts on the range screen once every step before has ended and no other screen is shown.</summary>
    Public Function OnRange(ByVal act As Action(Of Frmプリント範囲.mFrmプリント範囲)) As Script
        Dim intIndex As Integer = mSteps.Count
        Return Wait(Function() mintDone = intIndex AndAlso Shown(Of Frmプリント範囲.mFrmプリント範囲)() IsNot Nothing _
                        AndAlso Application.OpenForms.Cast(Of Form).All(Function(f) Not f.Visible OrElse TypeOf f Is mFrmMT0810A OrElse TypeOf f Is Frmプリント範囲.mFrmプリント範囲) _
                        AndAlso Not Shown(Of Frmプリント範囲.mFrmプリント範囲)().mblnChk_Cancel,
                    Sub() act(Shown(Of Frmプリント範囲.mFrmプリント範囲)()))
    End Function

    ''' <summary>Answers the next message box with the button of that result.</summary>
    Public Function Answer(Optional ByVal result As DialogResult = DialogResult.OK) As Script
        Return Wait(Function() MsgBoxForm() IsNot Nothing, Sub() AnswerBox(result))
    End Function

    ''' <summary>Answers every message box with OK and prints it (for a program run as a child process).</summary>
    Public Sub AnswerAlways()
        mblnAnswerAlways = True
        mTimer.Start()
    End Sub

    Public Shared Function Shown(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    Private Shared Sub AnswerBox(ByVal result As DialogResult)
        Dim frm As Form = MsgBoxForm()
        Dim text As String = CStr(frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm))
        Messages.Add(text)
        Console.WriteLine("MSG " & text)
        Console.Out.Flush()
        frm.DialogResult = result
    End Sub

    Public Sub Start()
        mInvoker.CreateControl()
        mWatch.Start()
        mTimer.Start()
    End Sub

    Public Sub Finish()
        mTimer.Stop()
        Assert.True(mintNext = mSteps.Count, "the program ended before step " & (mintNext + 1) & " of " & mSteps.Count)
    End Sub

    ''' <summary>A failing step cannot unwind the program's screens: the run stops here, loudly.</summary>
    Private Shared Sub Fail(ByVal ex As Exception)
        Console.Error.WriteLine("SCRIPT FAILED: " & ex.ToString())
        Environment.Exit(97)
    End Sub

    Private Sub RunStep(ByVal intStep As Integer)
        Try
            mintStarted = intStep + 1
            mSteps(intStep).Value.Invoke()
            mintDone += 1
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        Try
            If mblnAnswerAlways Then
                If MsgBoxForm() IsNot Nothing Then AnswerBox(DialogResult.OK)
                Exit Sub
            End If
            If mWatch.Elapsed.TotalSeconds > 60 Then Throw New TimeoutException("step " & (mintNext + 1) & " did not come; open: " & String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.Name & If(f.Visible, "", "(hidden)"))))
            If mintStarted = mintNext AndAlso mintNext < mSteps.Count AndAlso mSteps(mintNext).Key.Invoke() Then
                Dim intStep As Integer = mintNext
                mintNext += 1
                mInvoker.BeginInvoke(New Action(Sub() RunStep(intStep)))
            End If
        Catch ex As Exception
            Fail(ex)
        End Try
    End Sub

End Class
