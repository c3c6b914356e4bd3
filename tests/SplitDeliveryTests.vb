Option Strict Off
Option Explicit On

Imports System.Linq
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' 分批交貨訂單作業 (fmMDOrder) reached from the main window as the start joins them: a split-delivery
''' parent added with 新增, its child orders added, browsed, edited and saved; then the rules they
''' rest on (no more than what is left, the not-a-parent message, the shipped-quantity check the
''' main window runs for IXLATO), and head-office mode on the head office stand-in and with a server that does not let it in.
''' </summary>
Public Class SplitDeliveryTests
    Inherits UITest

    ''' <summary>An order added in the main window, ship term psShipTerm, shipped in a week: 3 草莓蛋糕, 1 巧克力蛋糕, and with pbSet 下午茶套餐 with 紅茶 and 司康.</summary>
    Private Function AddMD(Optional psShipTerm As String = "分批交貨", Optional pbSet As Boolean = False) As String
        ' Each name adds one line and each +1 raises the line above it, so 草莓蛋糕 reaches 3. With
        ' pbSet, 套餐 and the set name add the set, and the last array picks its two components. The
        ' 7 puts the ship date a week ahead.
        Return AddOrder(Tag("MD"), If(pbSet, {"草莓蛋糕", "+1", "+1", "巧克力蛋糕", "套餐", "下午茶套餐"}, {"草莓蛋糕", "+1", "+1", "巧克力蛋糕"}),
                        Sub(f) f.txtShipTerm.Text = psShipTerm, 7, If(pbSet, {"紅茶", "司康"}, Nothing))
    End Function

    ''' <summary>子單瀏覽, 新增, piQty typed for the first line (and its remark psRemark), ship date and term, 確認.</summary>
    Private Sub AddChild(f As fmMDOrder, piQty As Integer, Optional psRemark As String = "")
        ' Index 1 is the child browse page. 新增 moves to the child entry page, which is index 2
        ' while a new child is unsaved.
        f.TabPage.SelectedIndex = 1
        f.cmdAddnew.PerformClick()
        ' Column 18 takes this child's quantity and column 24 its remark. Column 19 holds the line
        ' amount that follows from it, for example 3 × 450 = 1350.
        TypeIn(f.fgItem, 1, 18, piQty)
        If psRemark <> "" Then TypeIn(f.fgItem, 1, 24, psRemark)
        f.txtShipDate.Text = Format(Today.AddDays(7), "yyyy/MM/dd")
        ' 外送 is used because a child may not itself be 分批交貨.
        f.txtShipTerm.Text = "外送"
        f.cmdExec.PerformClick()
    End Sub

    ''' <summary>A user typing psText into a grid cell and pressing Enter (Esc when the grid keeps the editor open).</summary>
    Private Sub TypeIn(pGrid As C1FlexGridClassic, piRow As Integer, piCol As Integer, psText As String)
        ' Typing goes through the DataGridView inside the classic grid, so the grid's own edit
        ' events run on the text.
        Dim lGrid As DataGridView = pGrid.Controls.OfType(Of DataGridView)().First()
        ' DataGridView takes the column first and counts rows from zero without the header, so
        ' grid row piRow is piRow − 1.
        lGrid.CurrentCell = lGrid(piCol, piRow - 1)
        ' When the grid refuses to start an edit, nothing is typed.
        If Not lGrid.BeginEdit(True) Then Exit Sub
        lGrid.EditingControl.Text = psText
        ' A value the grid will not accept is cancelled, so the next TypeIn starts with the editor
        ' closed.
        If Not lGrid.EndEdit() Then lGrid.CancelEdit()
    End Sub

    <Fact>
    Public Sub NewChildIsSavedAsAnMDOrderOfItsParent()
        Dim lsParent As String = AddMD()
        Dim liChildren As Integer, lsNextRemark As String = Nothing
        OpenMD(lsParent, Sub(f)
                             AddChild(f, 2, "NoNuts")
                             ' Row count minus the header row is the number of children listed.
                             liChildren = f.fgList.Rows - 1
                             f.cmdAddnew.PerformClick()
                             ' A second 新增 must start with an empty remark, so a remark typed for
                             ' one child does not carry into the next.
                             lsNextRemark = f.fgItem(1, 24)
                             f.cmdCancel.PerformClick()
                         End Sub)
        Dim lrs As FitsRS = goFC.ExecuteParam("Select h.OrderType, h.ShipTerm, h.Amt, i.Qty, i.Remark From PO_H h Join PO_I i On i.OrderNo = h.OrderNo And i.ListNo = 1 Where h.INVCustName = ?", lsParent)
        Assert.Equal(1, liChildren)
        Assert.Equal("NoNuts", lrs("Remark"))
        Assert.Equal("", lsNextRemark)
        Assert.Equal("MD", lrs("OrderType"))
        Assert.Equal("外送", lrs("ShipTerm"))
        ' 900 = 2 × 450 for the single line this child orders.
        Assert.Equal("900", lrs("Amt"))
        Assert.Equal("2", lrs("Qty"))
    End Sub

    <Fact>
    Public Sub OpeningAParentShowsWhatIsOrderedShippedAndLeft()
        Dim lsParent As String = AddMD()
        OpenMD(lsParent, Sub(f) AddChild(f, 2))
        Dim lsOrderNo As String = "", lsLeft As String = "", lsSum As String = ""
        OpenMD(lsParent, Sub(f)
                             lsOrderNo = f.txtOrderNo.Text
                             lsLeft = f.fgItem(1, 16) & "/" & f.fgItem(1, 17)
                             f.TabPage.SelectedIndex = 1
                             f.fgList.Row = 1
                             Raise(f.fgList, "Click")
                             ' Columns 7 to 10 of the clicked child's summary row are joined and
                             ' must read 3/2/1/2.
                             lsSum = String.Join("/", Enumerable.Range(7, 4).Select(Function(c) CStr(f.fgSumItem(1, c))))
                         End Sub)
        Assert.Equal(lsParent, lsOrderNo)
        Assert.Equal("3/1", lsLeft)
        Assert.Equal("3/2/1/2", lsSum)
    End Sub

    <Fact>
    Public Sub PickersFillTheDeliveryFields()
        Dim lsParent As String = AddMD()
        Dim lsPicked As String = ""
        OpenMD(lsParent, Sub(f)
                             f.TabPage.SelectedIndex = 1
                             f.cmdAddnew.PerformClick()
                             ' Each picker's answer is set up before the double-click that opens
                             ' it. The date picker gives the date, code 2 fills 外送 as the term,
                             ' and the keypad types 1200 as the time.
                             PickDate(#2030/1/15#)
                             Raise(f.txtShipDate, "DoubleClick")
                             PickCode("2")
                             Raise(f.txtShipTerm, "DoubleClick")
                             Key(Of frmANumKey)("1200")
                             Raise(f.txtShipTime, "DoubleClick")
                             lsPicked = f.txtShipDate.Text & "|" & f.txtShipTerm.Text & "|" & f.txtShipTime.Text
                         End Sub)
        Assert.Equal("2030/01/15|外送|1200", lsPicked)
    End Sub

    <Fact>
    Public Sub EditedChildKeepsItsNumberAndTakesTheNewQuantity()
        Dim lsParent As String = AddMD()
        Dim lsLoaded As String = ""
        OpenMD(lsParent, Sub(f)
                             AddChild(f, 2)
                             f.fgList.Row = 1
                             f.cmdUpdate.PerformClick()
                             ' Editing loads the child's 2 with 1 left. Typing 3 is then accepted,
                             ' as the database check shows, so the child's own 2 counts as
                             ' available along with the 1 left.
                             lsLoaded = f.fgItem(1, 18) & "/" & f.fgItem(1, 17)
                             TypeIn(f.fgItem, 1, 18, 3)
                             f.cmdExec.PerformClick()
                         End Sub)
        ' A single distinct header shows the edit changed the child instead of adding another, and
        ' 1350 = 3 × 450.
        Dim lrs As FitsRS = goFC.ExecuteParam("Select Count(Distinct h.RNo) As n, Sum(i.Qty) As q, Max(h.Amt) As a From PO_H h Join PO_I i On i.OrderNo = h.OrderNo Where h.INVCustName = ?", lsParent)
        Assert.Equal("2/1", lsLoaded)
        Assert.Equal("1", lrs("n"))
        Assert.Equal("3", lrs("q"))
        Assert.Equal("1350", lrs("a"))
    End Sub

    <Fact>
    Public Sub CancelHidesTheChildPageAndLeaveReturnsToTheMainWindow()
        Dim lsParent As String = AddMD()
        Dim lbShown, lbHidden As Boolean, liTab As Integer
        OpenMD(lsParent, Sub(f)
                             f.TabPage.SelectedIndex = 1
                             f.cmdAddnew.PerformClick()
                             lbShown = f.pag3.TabVisible
                             ' Cancel on the new child hides pag3 and goes back to the browse page
                             ' at index 1. Once OpenMD returns, fmMDOrder is hidden, the main
                             ' window is enabled and no child row exists.
                             f.cmdCancel.PerformClick()
                             lbHidden = Not f.pag3.TabVisible
                             liTab = f.TabPage.SelectedIndex
                         End Sub)
        Assert.True(lbShown And lbHidden)
        Assert.Equal(1, liTab)
        Assert.False(AP601.My.MyProject.Forms.fmMDOrder.Visible)
        Assert.True(MainForm().Enabled)
        Assert.Equal("0", goFC.ExecuteParam("Select Count(*) From PO_H Where INVCustName = ?", lsParent)(0))
    End Sub

    <Fact>
    Public Sub S2QuantitiesFollowTheirSetItem()
        Dim lsParent As String = AddMD(, True)
        Dim lsBefore As String = "", lsAfter As String = ""
        OpenMD(lsParent, Sub(f)
                             f.TabPage.SelectedIndex = 1
                             f.cmdAddnew.PerformClick()
                             ' The set is on row 3 and its two components are on rows 4 and 5.
                             ' Typing 1 for the set leaves their quantities empty.
                             TypeIn(f.fgItem, 3, 18, 1)
                             lsBefore = f.fgItem(4, 18) & "/" & f.fgItem(5, 18)
                             f.fgItem.Row = 3
                             f.cmdCalcS2Qty.Visible = True      ' as initForm shows it in the STL build
                             ' The button acts on the current row, the set. Each component then
                             ' gets the set's quantity of 1.
                             f.cmdCalcS2Qty.PerformClick()
                             lsAfter = f.fgItem(4, 18) & "/" & f.fgItem(5, 18)
                         End Sub)
        Assert.Equal("/", lsBefore)
        Assert.Equal("1/1", lsAfter)
    End Sub

    <Fact>
    Public Sub StatusBarKeepsTheTimeAndOpensTheLog()
        Dim lsParent As String = AddMD()
        Dim lsErr As String = gERRFile
        Dim lbClock, lbLog As Boolean, lsMsg As String = ""
        OpenMD(lsParent, Sub(f)
                             ' Waits more than a second so the status clock has ticked at least
                             ' once.
                             Pause(1.2)
                             lbClock = f.lblMode.Text Like "##:##:##"
                             ' The error file name is pointed at a file that does not exist so the
                             ' double-click reports it missing. It is restored after OpenMD
                             ' returns.
                             gERRFile &= ".none"
                             Raise(f.lblMode, "DoubleClick")
                             lsMsg = f.lblMsg.Text
                             Raise(f.lblDate, "DoubleClick")
                             ' Double-clicking the date opens a window titled with the log path.
                             ' It is closed here so it does not stay open after the test.
                             Dim lLog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.Text = gLOGFile)
                             lbLog = lLog IsNot Nothing
                             If lbLog Then lLog.Close()
                         End Sub)
        gERRFile = lsErr
        Assert.True(lbClock)
        Assert.Equal("沒找到檔案:" & lsErr & ".none", lsMsg)
        Assert.True(lbLog)
    End Sub

    <Fact>
    Public Sub UpdateOfAnMDOrderOpensItsParent()
        Dim lsParent As String = AddMD()
        OpenMD(lsParent, Sub(f) AddChild(f, 1))
        Dim lsChild As String = goFC.ExecuteParam("Select OrderNo From PO_H Where INVCustName = ?", lsParent)(0)
        Dim lForm As fmAP601 = MainForm()
        ' The query dialog is answered with the child's number as both ends of the range. 修改 on
        ' that MD order then opens fmMDOrder on its parent, whose number is captured.
        Answer(Of fmQuery)(Sub(q)
                               q.cmdClear.PerformClick()
                               q.txtOrderNoB.Text = lsChild : q.txtOrderNoE.Text = lsChild
                               q.cmdOK.PerformClick()
                           End Sub)
        lForm.cmdQuery.PerformClick()
        Dim lsOpened As String = ""
        Answer(Of fmMDOrder)(Sub(f)
                                 lsOpened = f.txtOrderNo.Text
                                 f.cmdExit.PerformClick()
                             End Sub)
        lForm.cmdUpdate.PerformClick()
        Assert.Equal("MD", lForm.txtOrderType.Text)
        Assert.Equal(lsParent, lsOpened)
    End Sub

    <Fact>
    Public Sub QuantityEntryTakesNoMoreThanIsLeftAndOnlyNumbers()
        Dim lsParent As String = AddMD()
        Dim lsMsgs As New List(Of String), lsCells As String = ""
        OpenMD(lsParent, Sub(f)
                             f.TabPage.SelectedIndex = 1
                             f.cmdAddnew.PerformClick()
                             TypeIn(f.fgItem, 2, 18, 2)
                             lsMsgs.Add(f.lblMsg.Text)
                             TypeIn(f.fgItem, 2, 18, "x")
                             lsMsgs.Add(f.lblMsg.Text)
                             TypeIn(f.fgItem, 2, 13, 1)
                             lsMsgs.Add(f.lblMsg.Text)
                             TypeIn(f.fgItem, 1, 18, 3)
                             lsCells = f.fgItem(2, 18) & "/" & f.fgItem(1, 18) & "/" & f.fgItem(1, 19)
                         End Sub)
        Assert.Equal({"巧克力蛋糕已超過可訂數量!", "必需為數字", "本欄位不能修改"}, lsMsgs)
        Assert.Equal("/3/1350", lsCells)
    End Sub

    ''' <summary>
    ''' A line the database refuses (a remark longer than PO_I keeps) leaves the new child on its page, not
    ''' taken as saved; a child row clicked while PO_I can't be read shows one error and no more.
    ''' </summary>
    <Fact>
    Public Sub FailedWritesAndReadsAreNotTakenAsDone()
        Dim lsParent As String = AddMD()
        Dim liTab As Integer, liErrors As Integer = -1
        OpenMD(lsParent, Sub(f)
                             AddChild(f, 1)
                             ' The remark is 201 characters long. The failed save keeps the page
                             ' at index 2 instead of going back to the browse page.
                             AddChild(f, 1, New String("x"c, 201))
                             liTab = f.TabPage.SelectedIndex
                             f.cmdCancel.PerformClick()
                             f.fgList.Row = 1
                             Messages.Clear()
                             ' Renaming PO_I makes every read of it fail while the child row is
                             ' clicked. It is renamed back in Finally so later tests find the
                             ' table, and the click may produce only one message.
                             goFC.ExecuteParam("Alter Table PO_I Rename To PO_I_Away")
                             Try
                                 Raise(f.fgList, "Click")
                             Finally
                                 goFC.ExecuteParam("Alter Table PO_I_Away Rename To PO_I")
                             End Try
                             liErrors = Messages.Count
                         End Sub)
        Assert.Equal(2, liTab)
        Assert.Equal(1, liErrors)
    End Sub

    <Fact>
    Public Sub AnOrderNotSplitAndAChildSplitAgainAreRefused()
        Dim lsPlain As String = AddMD("外送")
        Messages.Clear()
        ' An order whose term is 外送 is refused when opened. Then a child set to 分批交貨 is refused on
        ' 確認, and no child row is written.
        OpenMD(lsPlain)
        Dim lsParent As String = AddMD()
        OpenMD(lsParent, Sub(f)
                             f.TabPage.SelectedIndex = 1
                             f.cmdAddnew.PerformClick()
                             TypeIn(f.fgItem, 1, 18, 1)
                             f.txtShipTerm.Text = "分批交貨"
                             f.cmdExec.PerformClick()
                         End Sub)
        Assert.Equal({"此單並非分批交貨的母單或子單,無法處理", "子單的送貨方式不可以是分批交貨"}, Messages)
        Assert.Equal("0", goFC.ExecuteParam("Select Count(*) From PO_H Where INVCustName = ?", lsParent)(0))
    End Sub

    <Fact>
    Public Sub IXLATOParentCannotGoBelowWhatItsChildrenHold()
        Dim lsParent As String = AddMD()
        OpenMD(lsParent, Sub(f) AddChild(f, 2))
        Dim lForm As fmAP601 = MainForm()
        Dim lsRefused As String() = {}
        ' In the IXLATO build a new quantity of 1 is below the 2 the child holds, so it is refused
        ' with both numbers. 2 is then accepted, and the saved quantity is 2.
        AsBuild("IXLATO", Sub()
                              Messages.Clear()
                              lForm.cmdUpdate.PerformClick()
                              lForm.fgItem(1, 16) = 1
                              lForm.cmdExec.PerformClick()
                              lsRefused = Messages.ToArray()
                              lForm.fgItem(1, 16) = 2
                              lForm.cmdExec.PerformClick()
                          End Sub)
        Assert.Equal({"草莓蛋糕已出數量:2" & vbNewLine & "超過修改數量:1"}, lsRefused)
        Assert.Equal("2", goFC.ExecuteParam("Select Qty From PO_I Where OrderNo = ? And ListNo = 1", lsParent)(0))
    End Sub

    ''' <summary>
    ''' Head-office mode (FtpHostIP this machine, POHead set) on the head office stand-in: the parent, imported
    ''' into BHQ by db/import-bhq.sh, opens from there, and a new child is saved in BHQ and in the store database.
    ''' </summary>
    <Fact>
    Public Sub HeadOfficeModeOpensTheParentFromBHQAndSavesTheChildInBoth()
        Dim lsParent As String = AddMD()
        ' The script gets the parent number as its argument and is waited for. Its exit code is
        ' asserted with the rest.
        Dim lImport As Process = Process.Start("bash", IO.Path.Combine(App.Path, "..", "..", "..", "..", "db", "import-bhq.sh") & " " & lsParent)
        lImport.WaitForExit()
        ' The POHead row is deleted in Finally, so tests after this one run without it.
        goFC.ExecuteParam("Insert Into Param (ParamName, ParamValue) Values ('POHead', 't01')")
        Dim lsOpened As String = "", lsLeft As String = ""
        Try
            WithSetting("BKSendBHQ", "FTP", "FtpHostIP", "127.0.0.1", Sub()
                                                                         OpenMD(lsParent, Sub(f)
                                                                                              ' Column 16 shows the 3 ordered on the parent opened
                                                                                              ' from BHQ.
                                                                                              lsOpened = f.txtOrderNo.Text & "|" & f.fgItem(1, 16)
                                                                                              AddChild(f, 2)
                                                                                          End Sub)
                                                                         OpenMD(lsParent, Sub(f) lsLeft = f.fgItem(1, 16) & "/" & f.fgItem(1, 17))
                                                                     End Sub)
        Finally
            goFC.ExecuteParam("Delete From Param Where ParamName = 'POHead'")
        End Try
        ' A separate connection reads BHQ directly, so the child can be compared with the store's
        ' copy.
        Dim lBHQ As New FitsConnection("DRIVER={PostgreSQL Unicode};SERVER=localhost;PORT=5432;DATABASE=BHQ;UID=<user>;PWD=<password>")
        Dim lsQuery As String = "Select h.OrderNo, h.OrderType, i.Qty From PO_H h Join PO_I i On i.OrderNo = h.OrderNo And i.ListNo = 1 Where h.INVCustName = ?"
        Dim lrsBHQ As FitsRS = lBHQ.ExecuteParam(lsQuery, lsParent), lrsStore As FitsRS = goFC.ExecuteParam(lsQuery, lsParent)
        lBHQ.Close()
        Assert.Equal(0, lImport.ExitCode)
        Assert.Equal(lsParent & "|3", lsOpened)
        Assert.Equal("3/1", lsLeft)
        ' BHQ numbers the child with a T01- prefix, and the store copy carries that same number
        ' with type MD and quantity 2.
        Assert.StartsWith("T01-", lrsBHQ("OrderNo"))
        Assert.Equal(lrsBHQ("OrderNo") & "|MD|2", String.Join("|", lrsStore("OrderNo"), lrsStore("OrderType"), lrsStore("Qty")))
        Assert.Equal("MD|2", lrsBHQ("OrderType") & "|" & lrsBHQ("Qty"))
    End Sub

    ''' <summary>A head office that can't be reached (nothing listens on 127.0.0.2) opens nothing, and the IXLATO check says so.</summary>
    <Fact>
    Public Sub HeadOfficeThatDoesNotLetItInOpensNothing()
        Dim lsParent As String = AddMD()
        goFC.ExecuteParam("Insert Into Param (ParamName, ParamValue) Values ('POHead', 't01')")
        ' Existing log lines are counted so that only lines added during this test are searched.
        Dim lbChecked As Boolean = True, liLog As Integer = IO.File.ReadAllLines(gLOGFile).Length
        Try
            WithSetting("BKSendBHQ", "FTP", "FtpHostIP", "127.0.0.2", Sub()
                                                                         Messages.Clear()
                                                                         OpenMD(lsParent)
                                                                         ' With head office out of reach, CheckShipQty
                                                                         ' returns False, and the whole test shows exactly
                                                                         ' one message.
                                                                         lbChecked = AP601.My.MyProject.Forms.fmMDOrder.CheckShipQty(lsParent, MainForm().fgItem)
                                                                     End Sub)
        Finally
            goFC.ExecuteParam("Delete From Param Where ParamName = 'POHead'")
        End Try
        Assert.False(AP601.My.MyProject.Forms.fmMDOrder.Visible)
        Assert.Contains(IO.File.ReadAllLines(gLOGFile).Skip(liLog), Function(l) l.EndsWith("總部連線失敗:127.0.0.2"))
        Assert.False(lbChecked)
        Assert.Equal({"PO主機連線失敗!"}, Messages)
    End Sub
End Class
