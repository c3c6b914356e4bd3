Option Strict Off
Option Explicit On

Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Runs the program as its start joins it: bmStart.InitApp (settings, store database, globals),
''' then the main window as My.Forms' fmAP601. Dialogs the code opens are answered in the order
''' they were queued with Answer; any other dialog is closed, and the text of every message is kept in Messages.
''' </summary>
Public Module AppHarness
    ''' <summary>The local database ap601 (db/setup.sh), for tests that open a connection of their own.</summary>
    Public Const PG As String = "DRIVER={PostgreSQL Unicode};SERVER=localhost;PORT=5432;DATABASE=ap601;UID=ap601;PWD=ap601"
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

    ''' <summary>
    ''' A test class of the windows: each of its tests starts with no answers queued, so those a failed test
    ''' left behind (it stopped before its dialog opened) don't answer the next test's dialogs.
    ''' </summary>
    Public MustInherit Class UITest
        Protected Sub New()
            mqAnswers.Clear()
        End Sub
    End Class

    ''' <summary>The main window, out of an add or modify a test left open.</summary>
    Public Function ResetForm() As fmAP601
        Dim lForm As fmAP601 = MainForm()
        If lForm.cmdCancel.Enabled Then lForm.cmdCancel.PerformClick()
        Return lForm
    End Function

    ''' <summary>A name of its own for a test's rows: psPrefix and piLen characters of a new Guid.</summary>
    Public Function Tag(psPrefix As String, Optional piLen As Integer = 8) As String
        Return psPrefix & Guid.NewGuid().ToString("N").Substring(0, piLen)
    End Function

    ''' <summary>
    ''' 新增; ship date in piDays days, the customer, a phone; pHeader for more of the header; the buttons psItems
    ''' (default 草莓蛋糕, 巧克力蛋糕) tapped in the menu picker, a set's sides psSides picked as it asks; 確認.
    ''' Gives back the new order's number.
    ''' </summary>
    Public Function AddOrder(psCustName As String, Optional psItems() As String = Nothing, Optional pHeader As Action(Of fmAP601) = Nothing,
                             Optional piDays As Integer = 30, Optional psSides() As String = Nothing) As String
        Dim lForm As fmAP601 = ResetForm()
        lForm.cmdAddnew.PerformClick()
        lForm.txtShipDate.Text = Format(Today.AddDays(piDays), "yyyy/MM/dd")
        lForm.txtCustName.Text = psCustName
        lForm.txtTEL1.Text = "0912345678"
        If pHeader IsNot Nothing Then pHeader(lForm)
        Answer(Of fmSelectItem)(Sub(f)
                                    For Each lsItem As String In If(psItems, {"草莓蛋糕", "巧克力蛋糕"})
                                        Btn(f, lsItem).PerformClick()
                                    Next
                                    f.cmdOK.PerformClick()
                                End Sub)
        For Each lsSide As String In If(psSides, New String() {})
            Answer(Of fmSetAuto)(Sub(f) Btn(f, lsSide).PerformClick())
        Next
        lForm.cmdAddItem.PerformClick()
        lForm.cmdExec.PerformClick()
        Return lForm.txtOrderNo.Text
    End Function

    ''' <summary>查詢 the orders whose customer name holds psCustName into the list; the first one is shown.</summary>
    Public Function Query(psCustName As String) As fmAP601
        Dim lForm As fmAP601 = ResetForm()
        Answer(Of fmQuery)(Sub(f)
                               f.cmdClear.PerformClick()
                               f.txtCustName.Text = psCustName
                               f.cmdOK.PerformClick()
                           End Sub)
        lForm.cmdQuery.PerformClick()
        Return lForm
    End Function

    ''' <summary>分批交貨訂單作業 on psOrderNo's row of the main window's list; pAction is done on the screen it opens, which is then left.</summary>
    Public Sub OpenMD(psOrderNo As String, Optional pAction As Action(Of fmMDOrder) = Nothing)
        Dim lForm As fmAP601 = MainForm()
        lForm.TabPage.SelectedIndex = 1
        lForm.fgList.Row = Enumerable.Range(1, lForm.fgList.Rows - 1).First(Function(i) CStr(lForm.fgList(i, 3)) = psOrderNo)
        If pAction IsNot Nothing Then Answer(Of fmMDOrder)(Sub(f)
                                                               pAction(f)
                                                               f.cmdExit.PerformClick()
                                                           End Sub)
        lForm.cmdMDOrder.PerformClick()
    End Sub

    ''' <summary>
    ''' Raises pCtl's event psEvent ("Click", "DoubleClick", "Validating", "KeyPress") as the user's action does
    ''' (a hidden button's Click among them: PerformClick passes over a button that can't be selected).
    ''' </summary>
    Public Sub Raise(pCtl As Control, psEvent As String, Optional pArgs As EventArgs = Nothing)
        GetType(Control).GetMethod("On" & psEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pCtl, {If(pArgs, EventArgs.Empty)})
    End Sub

    ''' <summary>The description the last pick list answered by PickCode showed beside the code picked.</summary>
    Public Listed As String

    ''' <summary>Answers the next pick list (frmCombo) with the row of code psCode.</summary>
    Public Sub PickCode(psCode As String)
        Answer(Of frmCombo)(Sub(f)
                                f.fgCode.Row = Enumerable.Range(1, f.fgCode.Rows - 1).First(Function(i) CStr(f.fgCode(i, 0)) = psCode)
                                Listed = f.fgCode(f.fgCode.Row, 1)
                                f.cmdOK.PerformClick()
                            End Sub)
    End Sub

    ''' <summary>Answers the next keypad of type T (frmNumKey takes either keypad) with psValue.</summary>
    Public Sub Key(Of T As frmNumKey)(psValue As String)
        Answer(Of T)(Sub(f)
                         f.txtValue.Text = psValue
                         f.cmdOK.PerformClick()
                     End Sub)
    End Sub

    ''' <summary>Answers the next date picker with pdDate.</summary>
    Public Sub PickDate(pdDate As Date)
        Answer(Of frmDate)(Sub(f)
                               f.calDate.SetDate(pdDate)
                               f.cmdOK.PerformClick()
                           End Sub)
    End Sub

    ''' <summary>Runs pAction as the customer build psCustApp (what gvCustApp selects), then the build the start read.</summary>
    Public Sub AsBuild(psCustApp As String, pAction As Action)
        Dim lsOld As String = gvCustApp
        gvCustApp = psCustApp
        Try
            pAction()
        Finally
            gvCustApp = lsOld
        End Try
    End Sub

    ''' <summary>Runs pAction with the registry setting psKey at psValue (Nothing: as it is), then puts back what was there (none for empty).</summary>
    Public Sub WithSetting(psApp As String, psSection As String, psKey As String, psValue As String, pAction As Action)
        Dim lsOld As String = GetSetting(psApp, psSection, psKey, "")
        If psValue IsNot Nothing Then SaveSetting(psApp, psSection, psKey, psValue)
        Try
            pAction()
        Finally
            SaveSetting(psApp, psSection, psKey, lsOld)
            If lsOld = "" Then DeleteSetting(psApp, psSection, psKey)
        End Try
    End Sub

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
