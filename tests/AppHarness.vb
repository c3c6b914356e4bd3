Option Strict Off
Option Explicit On

Imports System.Linq
Imports System.Windows.Forms

''' <summary>
''' Runs the program as its start joins it: bmStart.InitApp (settings, store database, globals),
''' then the main window as My.Forms' fmAP601. Dialogs the code opens are answered in the order
''' they were queued with Answer; any other dialog is closed, and the text of every message is kept in Messages.
''' </summary>
Public Module AppHarness
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly mqAnswers As New Queue(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly mBusy As New List(Of Form)
    Private WithEvents mTimer As Timer

    ''' <summary>The main window, started once as the program starts it, shown and in INITMODE.</summary>
    Public Function MainForm() As fmAP601
        If mTimer Is Nothing Then
            Assert.True(bmStart.InitApp())
            mTimer = New Timer With {.Interval = 100, .Enabled = True}
        End If
        Dim lForm As fmAP601 = AP601.My.MyProject.Forms.fmAP601
        If Not lForm.Visible Then lForm.Show()
        Application.DoEvents()
        Return lForm
    End Function

    ''' <summary>Queues an answer for the next dialog of type T that shows.</summary>
    Public Sub Answer(Of T As Form)(pAction As Action(Of T))
        mqAnswers.Enqueue(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) pAction(CType(f, T))))
    End Sub

    ''' <summary>Queues a click on the named button of the next dialog of type T.</summary>
    Public Sub Click(Of T As Form)(psButton As String)
        Answer(Of T)(Sub(f) CType(f.Controls.Find(psButton, True)(0), Button).PerformClick())
    End Sub

    ''' <summary>The visible button on pParent whose caption starts with psText (the menu builds its buttons at run time).</summary>
    Public Function Btn(pParent As Control, psText As String) As Button
        For Each lc As Control In pParent.Controls
            If TypeOf lc Is Button AndAlso lc.Visible AndAlso lc.Text.StartsWith(psText) Then Return lc
            Dim lBtn As Button = Btn(lc, psText)
            If lBtn IsNot Nothing Then Return lBtn
        Next
        Return Nothing
    End Function

    Private Sub mTimer_Tick(sender As Object, e As EventArgs) Handles mTimer.Tick
        For Each lForm As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
            If Not lForm.Visible OrElse Not lForm.Modal Then Continue For
            If mBusy.Contains(lForm) Then
                ' Its answer is still running (a dialog it opened is shown above it).
            ElseIf mqAnswers.Count > 0 AndAlso mqAnswers.Peek().Key.IsInstanceOfType(lForm) Then
                If TypeOf lForm Is frmMsg Then Messages.Add(CType(lForm, frmMsg).lblMsg.Text)
                Dim lAction As Action(Of Form) = mqAnswers.Dequeue().Value
                mBusy.Add(lForm)
                ' Run after this tick returns, so the timer keeps answering the dialogs the answer opens.
                lForm.BeginInvoke(New MethodInvoker(Sub()
                                                        Try
                                                            lAction(lForm)
                                                        Catch ex As Exception
                                                            Messages.Add("Answer failed: " & ex.Message)
                                                            lForm.Close()
                                                        End Try
                                                        mBusy.Remove(lForm)
                                                    End Sub))
            ElseIf Not TypeOf lForm Is fmAP601 Then
                ' A message, or a dialog no test asked for (an error box among them), is noted and closed.
                Messages.Add(If(TypeOf lForm Is frmMsg, CType(lForm, frmMsg).lblMsg.Text, lForm.GetType().Name & ":" & lForm.Text))
                lForm.Close()
            End If
            Exit For
        Next
    End Sub
End Module
