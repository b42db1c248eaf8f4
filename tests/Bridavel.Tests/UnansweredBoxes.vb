Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit.Sdk

<Assembly: Bridavel.Tests.UnansweredBoxes>

''' <summary>
''' A message box or dialog that the program opens during a test and that the test doesn't answer would
''' wait for a user for ever. Around every test a timer of the test's thread (it ticks inside the modal
''' loop) closes a modal window still open after a few seconds, and the test then fails with its text.
''' </summary>
<AttributeUsage(AttributeTargets.Assembly)>
Public Class UnansweredBoxes
    Inherits BeforeAfterTestAttribute

    Private Const WAIT_MS As Integer = 5000

    <ThreadStatic> Private Shared t_Timer As Timer
    <ThreadStatic> Private Shared t_Seen As Dictionary(Of Form, DateTime)
    <ThreadStatic> Private Shared t_Closed As List(Of String)

    Public Overrides Sub Before(methodUnderTest As MethodInfo)
        t_Seen = New Dictionary(Of Form, DateTime)
        t_Closed = New List(Of String)
        t_Timer = New Timer With {.Interval = 250}
        AddHandler t_Timer.Tick, AddressOf Tick
        t_Timer.Start()
    End Sub

    Public Overrides Sub After(methodUnderTest As MethodInfo)
        t_Timer.Stop()
        t_Timer.Dispose()
        If t_Closed.Count > 0 Then
            Throw New Exception("The program opened a window that waited for an answer: " & String.Join(" | ", t_Closed))
        End If
    End Sub

    Private Shared Sub Tick(sender As Object, e As EventArgs)
        ' Windows no longer waiting are forgotten, so that the timer keeps none of them from the collector.
        For Each f As Form In t_Seen.Keys.Where(Function(x) Not (x.Modal AndAlso x.Visible)).ToArray()
            t_Seen.Remove(f)
        Next
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not (f.Modal AndAlso f.Visible) Then Continue For
            If Not t_Seen.ContainsKey(f) Then t_Seen(f) = Now
            If (Now - t_Seen(f)).TotalMilliseconds < WAIT_MS Then Continue For
            t_Seen.Remove(f)
            t_Closed.Add(BoxText(f))
            f.DialogResult = DialogResult.Cancel
            f.Close()
        Next
    End Sub

    ''' <summary>The caption and the message (labels, or the text that Mono's MessageBox draws).</summary>
    Private Shared Function BoxText(f As Form) As String
        Dim parts As New List(Of String) From {f.Text}
        Dim drawn As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        If drawn IsNot Nothing Then parts.Add(CStr(drawn.GetValue(f)))
        Dim pending As New Stack(Of Control)(f.Controls.Cast(Of Control))
        Do While pending.Count > 0
            Dim c As Control = pending.Pop()
            If TypeOf c Is Label AndAlso c.Text <> "" Then parts.Add(c.Text)
            For Each child As Control In c.Controls
                pending.Push(child)
            Next
        Loop
        Return String.Join(": ", parts)
    End Function

    ''' <summary>Lets the message loop run (timers tick) for a while, or until Until holds.</summary>
    Public Shared Sub LetTimersRun(Milliseconds As Integer, Optional Until As Func(Of Boolean) = Nothing)
        Dim t As DateTime = Now
        Do While (Now - t).TotalMilliseconds < Milliseconds AndAlso (Until Is Nothing OrElse Not Until())
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

End Class
