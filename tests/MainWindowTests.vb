Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

''' <summary>
''' The main window's jobs after adding and finding orders, through the form as the start joins it:
''' browse, the header fields, modify, cancel, void, copy, the customer builds' rules, the send
''' folder and settings tab, the log files and the clock; then the rules they rest on.
''' </summary>
Public Class MainWindowTests
    Inherits UITest

    ''' <summary>Leaving the field: False when its check keeps the focus there.</summary>
    Private Shared Function Valid(pCtl As Control) As Boolean
        ' A Validating handler keeps the focus by setting Cancel on these arguments.
        Dim le As New CancelEventArgs
        ' Raise calls the protected OnValidating through reflection, so the form's check runs
        ' without the focus having to move.
        Raise(pCtl, "Validating", le)
        Return Not le.Cancel
    End Function

    <Fact>
    Public Sub BrowseButtonsAndTheListMoveThroughTheFoundOrders()
        Dim lsTag As String = Tag("W")
        ' Ship dates 30, 20 and 10 days out decide the order in which Query lists the three
        ' orders.
        Dim lsNo() As String = {AddOrder(lsTag & "A"), AddOrder(lsTag & "B", piDays:=20), AddOrder(lsTag & "C", piDays:=10)}
        Dim lForm As fmAP601 = Query(lsTag)          ' latest ship date first: A, B, C
        Dim lsSeen As New List(Of String)
        ' Last twice shows the message for already being on the last order instead of moving.
        ' Traced: Last 3/3, Last again, Previous 2/3, First 1/3, Next 2/3.
        For Each lBtn As Button In {lForm.cmdLast, lForm.cmdLast, lForm.cmdPrevious, lForm.cmdFirst, lForm.cmdNext}
            lBtn.PerformClick()
            lsSeen.Add(lForm.txtOrderNo.Text & " " & lForm.lblMsg.Text)
        Next
        ' The item grid counts its header row, so the two default lines give 3.
        Dim liItems As Integer = lForm.fgItem.Rows
        ' Setting Row alone shows that row's order. Row 3 is C, the nearest ship date.
        lForm.fgList.Row = 3                        ' a click on the last row
        Dim lsClicked As String = lForm.txtCustName.Text
        ' A double click on the list switches to tab 0; cmdBrowse brings back tab 1.
        Raise(lForm.fgList, "DoubleClick")
        Dim liTab As Integer = lForm.TabPage.SelectedIndex
        lForm.cmdBrowse.PerformClick()
        Assert.Equal({lsNo(2) & " 第3/3筆資料", lsNo(2) & " 已是最後一筆資料", lsNo(1) & " 第2/3筆資料", lsNo(0) & " 第1/3筆資料", lsNo(1) & " 第2/3筆資料"}, lsSeen)
        Assert.Equal(3, liItems)
        Assert.Equal(lsTag & "C", lsClicked)
        Assert.Equal(0, liTab)
        Assert.Equal(1, lForm.TabPage.SelectedIndex)
    End Sub

    <Fact>
    Public Sub RowPickedAfterAnOrderIsSavedShowsThatRowsOrder()
        Dim lsTag As String = Tag("W")
        Dim lsFirst As String = AddOrder(lsTag & "A")
        AddOrder(lsTag & "B", piDays:=20)
        Dim lForm As fmAP601 = Query(lsTag)
        lForm.cmdLast.PerformClick()
        lForm.cmdFirst.PerformClick()
        ' After the save the list is on the new order's row. Picking row 1 must then still load
        ' that row's order, A, and not the one just saved.
        AddOrder(lsTag & "C", piDays:=10)     ' the list goes to the new order's row
        lForm.fgList.Row = 1
        Assert.Equal(lsFirst, lForm.txtOrderNo.Text)
        Assert.Equal(lsTag & "A", lForm.txtCustName.Text)
    End Sub

    <Fact>
    Public Sub PickersKeypadsAndCopyButtonsFillTheHeader()
        Dim lForm As fmAP601 = ResetForm()
        lForm.cmdAddnew.PerformClick()
        ' Answers are queued before the click that opens the modal dialog. The harness timer
        ' answers the dialog while the click is still running.
        PickDate(New Date(2030, 1, 2))
        Raise(lForm.txtShipDate, "DoubleClick")
        PickCode("2")                               ' OrderType 1, 2, MD
        Raise(lForm.txtOrderType, "DoubleClick")
        ' The phone goes through the frmANumKey keypad and the amount through frmNumKey. The
        ' answers are taken in queue order, each by the next dialog of its type.
        Key(Of frmANumKey)("0912345678")
        Raise(lForm.txtTEL2, "DoubleClick")
        Key(Of frmNumKey)("100")
        Raise(lForm.txtPayedAmt, "DoubleClick")
        lForm.txtCustName.Text = "Copy"
        lForm.txtAddr.Text = "Road 9"
        ' The two copy buttons fill the receiver's fields from the orderer's. The expected string
        ' shows ShipCustName, ShipTEL2 and ShipAddr equal to the typed or keyed values.
        lForm.cmdEdit2.PerformClick()
        lForm.cmdEdit1.PerformClick()
        ' The values are read before Cancel, which drops the add and its fields.
        Dim lsGot As String = String.Join("|", lForm.txtShipDate.Text, lForm.txtOrderType.Text, lForm.txtOrderTypeDscp.Text,
            lForm.txtTEL2.Text, lForm.txtPayedAmt.Text, lForm.txtShipCustName.Text, lForm.txtShipTEL2.Text, lForm.txtShipAddr.Text)
        lForm.cmdCancel.PerformClick()
        Assert.Equal("2030/01/02|2|公司訂單|0912345678|100|Copy|0912345678|Road 9", lsGot)
    End Sub

    <Fact>
    Public Sub WrongDatesAndUnknownCodesKeepTheFocusAndSaySo()
        Dim lForm As fmAP601 = ResetForm()
        Dim lsGot As New List(Of String)
        lForm.cmdAddnew.PerformClick()
        Dim lBoxes() As TextBox = {lForm.txtOrderDate, lForm.txtShipDate, lForm.txtOrderType, lForm.txtINVType}
        ' The four bad values are a date without two-digit month and day, a date that can't exist,
        ' and the codes 9 and 7, which neither code list has.
        Dim lsTyped() As String = {"2026/1/5", "2026/13/45", "9", "7"}
        For li As Integer = 0 To 3
            lBoxes(li).Text = lsTyped(li)
            lsGot.Add(Valid(lBoxes(li)) & " " & lForm.lblMsg.Text)
        Next
        lForm.txtINVType.Text = "3"
        ' Code 3 is known: the check passes and fills the description box.
        lsGot.Add(Valid(lForm.txtINVType) & " " & lForm.txtInvTypeDscp.Text)
        lForm.cmdCancel.PerformClick()
        Assert.Equal({"False 資料格式錯誤, 需為YYYY/MM/DD", "False 資料格式錯誤", "False 無此訂單類型代碼", "False 無此發票類型代碼", "True 三聯式發票"}, lsGot)
    End Sub

    <Fact>
    Public Sub ModifyRewritesHeaderAndLinesKeepsTheOldCopyAndRefreshesTheRow()
        Dim lsTag As String = Tag("W")
        Dim lsNo As String = AddOrder(lsTag)
        Dim lForm As fmAP601 = Query(lsTag)
        ' One second back allows for the coarseness of file times when picking out the backup this
        ' modify writes.
        Dim ldStart As Date = Now.AddSeconds(-1)
        lForm.cmdUpdate.PerformClick()
        lForm.txtCustName.Text = lsTag & "M"
        lForm.fgItem.Row = 1
        ' Row 1 is the first line added, 草莓蛋糕. Only 巧克力蛋糕 is left, at 480.
        lForm.cmdDelItem.PerformClick()             ' 刪除明細: 草莓蛋糕
        lForm.cmdExec.PerformClick()
        ' Column 7 of the list is the customer name; it must show the modified name without a new
        ' query.
        Dim lsListName As String = lForm.fgList(lForm.fgList.Row, 7)
        Dim lrs As FitsRS = goFC.ExecuteParam("Select CustName, Amt, (Select Count(*) From PO_I Where PO_I.OrderNo = PO_H.OrderNo) as Items, " &
            "(Select Max(ItemName) From PO_I Where PO_I.OrderNo = PO_H.OrderNo) as Item From PO_H Where OrderNo = ?", lsNo)
        ' Backups are PO<order number>_*.txt in the LOG folder beside the program's folder. Only
        ' those written since ldStart count, so exactly one is expected.
        Dim lsBak() As String = Directory.GetFiles(Path.Combine(App.Path, "..", "LOG"), "PO" & lsNo & "_*.txt").Where(Function(f) File.GetLastWriteTime(f) > ldStart).ToArray()
        Assert.Equal(lsTag & "M|480|1|巧克力蛋糕", String.Join("|", lrs("CustName"), lrs("Amt"), lrs("Items"), lrs("Item")))
        Assert.Equal(lsTag & "M", lsListName)
        Assert.True(lForm.cmdUpdate.Enabled)        ' back in browse mode
        Assert.Single(lsBak)
        ' The backup holds the header as it was, with its old quoted name, and the deleted line.
        Assert.Contains("""" & lsTag & """", File.ReadAllText(lsBak(0)))
        Assert.Contains("草莓蛋糕", File.ReadAllText(lsBak(0)))
    End Sub

    <Fact>
    Public Sub NothingIsSavedWhenALineFailsOrNoNumberCanBeDrawn()
        Dim lsTag As String = Tag("W")
        Dim lsNo As String = AddOrder(lsTag)
        Dim lForm As fmAP601 = Query(lsTag)
        lForm.cmdUpdate.PerformClick()
        ' Column 16 of the item grid is the quantity. A value this large makes the line's write
        ' fail, and the whole modify with it.
        lForm.fgItem(1, 16) = "99999999999999999999"     ' a quantity no line can hold
        lForm.cmdExec.PerformClick()
        Dim lsUpdate As String = lForm.lblMsg.Text
        ' Renaming XXNo makes drawing an order number fail, and both the add and the copy need
        ' one. The Finally puts the table back even if a step throws, since the other tests draw
        ' numbers from it.
        goFC.ExecuteParam("Alter Table XXNo Rename To XXNo_")
        Try
            AddOrder(lsTag)                                  ' 取號錯誤: neither the add nor a copy is saved
            lForm = Query(lsTag)
            PickDate(Today.AddDays(40))
            lForm.cmdCopyPO.PerformClick()
        Finally
            goFC.ExecuteParam("Alter Table XXNo_ Rename To XXNo")
        End Try
        Assert.Equal("資料修改失敗", lsUpdate)
        ' A quantity of 2 is still the two original lines of one each: the failed modify changed
        ' none of them.
        Assert.Equal("2", goFC.ExecuteParam("Select Sum(Qty) From PO_I Where OrderNo = ?", lsNo)(0))
        Assert.Equal("1", goFC.ExecuteParam("Select Count(*) From PO_H Where CustName = ?", lsTag)(0))
    End Sub

    <Fact>
    Public Sub ShipDateLockRefusesToModifyOrSaveWithinItsDays()
        Dim lsTag As String = Tag("W")
        AddOrder(lsTag & "F")
        AddOrder(lsTag & "N", piDays:=2)
        Dim lForm As fmAP601 = Query(lsTag)          ' F, then N
        Dim lbBrowse, lbEditing As Boolean
        Messages.Clear()
        ' With POShipDateCheck at 3, an order shipping within 3 days can't be modified. Row 2 is
        ' N, 2 days out: its modify is refused and the window stays in browse mode. Row 1 is F, 30
        ' days out: it may be modified, but saving it with tomorrow's date is refused and editing
        ' goes on.
        goFC.ExecuteParam("Insert Into Param (ParamName, ParamValue) Values ('POShipDateCheck', '3')")
        Try
            lForm.fgList.Row = 2
            lForm.cmdUpdate.PerformClick()
            lbBrowse = lForm.cmdUpdate.Enabled
            lForm.fgList.Row = 1
            lForm.cmdUpdate.PerformClick()
            lForm.txtShipDate.Text = Format(Today.AddDays(1), "yyyy/MM/dd")
            lForm.cmdExec.PerformClick()
            lbEditing = lForm.cmdCancel.Enabled
            lForm.cmdCancel.PerformClick()
        Finally
            ' The parameter is removed even on failure, so the later tests aren't locked.
            goFC.ExecuteParam("Delete From Param Where ParamName = 'POShipDateCheck'")
        End Try
        Assert.Equal({"交貨日期在3天內, 不能修改", "交貨日期在3天內, 不能修改"}, Messages)
        Assert.True(lbBrowse)
        Assert.True(lbEditing)
        ' F keeps its ship date 30 days out: the refused save wrote nothing.
        Assert.Equal(Format(Today.AddDays(30), "yyyy/MM/dd"), goFC.ExecuteParam("Select ShipDate From PO_H Where CustName = ?", lsTag & "F")(0))
    End Sub

    <Fact>
    Public Sub CancelDropsTheEditsOfAModifyAndOfAnAdd()
        Dim lsTag As String = Tag("W")
        AddOrder(lsTag)
        Dim lForm As fmAP601 = Query(lsTag)
        lForm.cmdUpdate.PerformClick()
        lForm.txtCustName.Text = "Changed"
        lForm.fgItem.Row = 1
        lForm.cmdDelItem.PerformClick()
        lForm.cmdCancel.PerformClick()
        ' After Cancel the old name and all 3 grid rows are back, and the window is in browse
        ' mode.
        Dim lsAfterModify As String = lForm.txtCustName.Text & " " & lForm.fgItem.Rows & " " & lForm.cmdUpdate.Enabled
        lForm.cmdAddnew.PerformClick()
        lForm.txtCustName.Text = "New"
        lForm.cmdCancel.PerformClick()
        Assert.Equal(lsTag & " 3 True", lsAfterModify)
        Assert.Equal(lsTag, lForm.txtCustName.Text)
        Assert.True(lForm.cmdUpdate.Enabled)
        ' Only the original name is stored: neither "Changed" nor "New" was saved.
        Assert.Equal(lsTag, goFC.ExecuteParam("Select CustName From PO_H Where CustName Like ?", lsTag & "%")(0))
    End Sub

    <Fact>
    Public Sub VoidZeroesTheOrderWithTheReasonPicked()
        Dim lsTag As String = Tag("W")
        Dim lsNo As String = AddOrder(lsTag)
        Dim lForm As fmAP601 = Query(lsTag)
        ' The confirmation is queued first, then the reason from the VOIDNOTE list, in the order
        ' the void asks for them.
        Click(Of frmSure)("cmdOK")
        PickCode("輸入錯誤")                        ' VOIDNOTE 客戶取消, 輸入錯誤
        lForm.cmdDelete.PerformClick()
        Dim lrs As FitsRS = goFC.ExecuteParam("Select Amt, PayedAmt, Status, Remark From PO_H Where OrderNo = ?", lsNo)
        Dim lrsI As FitsRS = goFC.ExecuteParam("Select Sum(Qty) as Qty, Sum(Amt) as Amt, Min(Remark) as R1, Max(Remark) as R2 From PO_I Where OrderNo = ?", lsNo)
        ' The order's amounts become 0, and its Remark holds the picked reason followed by ">".
        Assert.Equal("0|0|已作廢|輸入錯誤>", String.Join("|", lrs("Amt"), lrs("PayedAmt"), lrs("Status"), lrs("Remark")))
        ' The lines are zeroed. Their remarks keep the quantity and amount from before the void: 1
        ' and 450, 1 and 480 (450 + 480 = 930, the amount the copy test expects).
        Assert.Equal("0|0|1/450/|1/480/", String.Join("|", lrsI("Qty"), lrsI("Amt"), lrsI("R1"), lrsI("R2")))
        ' Column 28 of the list shows the status, refreshed without a new query.
        Assert.Equal("已作廢", lForm.fgList(lForm.fgList.Row, 28))
        Assert.Equal("0", lForm.txtAmt.Text)
    End Sub

    <Fact>
    Public Sub VoidWithoutReasonCodesTakesATypedReasonAndVoidingAgainSaysSo()
        Dim lsTag As String = Tag("W")
        Dim lsNo As String = AddOrder(lsTag)
        Dim lForm As fmAP601 = Query(lsTag)
        ' With no VOIDNOTE codes left, the void takes a typed reason from the frmANumKey keypad
        ' instead of a pick list. The Finally restores the codes.
        goFC.ExecuteParam("Update xxCode Set CodeType = 'VOIDNOTE-' Where CodeType = 'VOIDNOTE'")
        Try
            Click(Of frmSure)("cmdOK")
            Key(Of frmANumKey)("DUP")
            lForm.cmdDelete.PerformClick()
        Finally
            goFC.ExecuteParam("Update xxCode Set CodeType = 'VOIDNOTE' Where CodeType = 'VOIDNOTE-'")
        End Try
        Messages.Clear()
        ' Only the confirmation is queued. The timer closes the refusal message and keeps its text
        ' in Messages.
        Click(Of frmSure)("cmdOK")
        lForm.cmdDelete.PerformClick()
        Assert.Equal("DUP>", goFC.ExecuteParam("Select Remark From PO_H Where OrderNo = ?", lsNo)(0))
        Assert.Contains("本單已作廢", Messages)
    End Sub

    <Fact>
    Public Sub CopyMakesANewOrderOnThePickedShipDateWithTheLines()
        Dim lsTag As String = Tag("W")
        Dim lsNo As String = AddOrder(lsTag)
        Dim lForm As fmAP601 = Query(lsTag)
        PickDate(Today.AddDays(40))
        ' The copy asks for the new ship date through the date picker answered above.
        lForm.cmdCopyPO.PerformClick()
        Dim lsNew As String = lForm.txtOrderNo.Text
        Dim lsListed As String = lForm.fgList(lForm.fgList.Row, 3)
        lForm.cmdAddnew.PerformClick()
        ' In add mode the copy is refused and says why in lblMsg.
        lForm.cmdCopyPO.PerformClick()              ' not while adding
        Dim lsRefused As String = lForm.lblMsg.Text
        lForm.cmdCancel.PerformClick()
        Dim lrs As FitsRS = goFC.ExecuteParam("Select CustName, OrderDate, ShipDate, Amt, (Select Count(*) From PO_I Where PO_I.OrderNo = PO_H.OrderNo) as Items From PO_H Where OrderNo = ?", lsNew)
        Assert.NotEqual(lsNo, lsNew)
        Assert.Equal(lsNew, lsListed)
        ' The copy takes today's operating date gOPDate as its order date and the picked ship
        ' date, and it carries both lines (930 in all).
        Assert.Equal(String.Join("|", lsTag, gOPDate, Format(Today.AddDays(40), "yyyy/MM/dd"), "930", "2"),
                     String.Join("|", lrs("CustName"), lrs("OrderDate"), lrs("ShipDate"), lrs("Amt"), lrs("Items")))
        Assert.Equal("需先選擇訂單...", lsRefused)
    End Sub

    <Fact>
    Public Sub StlDataCheckRefusesEachMissingField()
        Dim lsTag As String = Tag("W")
        Dim lForm As fmAP601 = ResetForm()
        ' Each step sets fields as name=value, with | between several. Then 確認 is pressed, and
        ' each save is refused for the next missing or wrong field, in the order of the expected
        ' messages.
        Dim lsSteps() As String = {"txtAddr=mail", "txtAddr=a@b.c|txtUBNo=123", "txtUBNo=12345678", "txtOrderType=2", "txtTEL2=0912345678",
            "txtINVType=2", "txtCustName=" & lsTag, "txtShipTerm=宅配", "txtShipTime=1000", "txtShipCustName=" & lsTag}
        Messages.Clear()
        AsBuild("STL", Sub()
                           lForm.cmdAddnew.PerformClick()
                           lForm.txtShipDate.Text = Format(Today.AddDays(30), "yyyy/MM/dd")
                           For Each lsStep As String In lsSteps
                               For Each lsSet As String In lsStep.Split("|"c)
                                   ' Controls.Find searches the child controls too, so fields
                                   ' inside the tab pages are found.
                                   lForm.Controls.Find(lsSet.Split("="c)(0), True)(0).Text = lsSet.Split("="c)(1)
                               Next
                               lForm.cmdExec.PerformClick()
                           Next
                           lForm.cmdCancel.PerformClick()
                       End Sub)
        Assert.Equal({"EMail欄沒有輸入@", "統編欄需輸入8碼數字", "需輸入訂單類型", "需輸入手機或電話", "需輸入發票類型", "需輸入訂貨人姓名",
                      "需輸入交貨方式", "宅配訂單需輸入交貨時間", "需輸入收貨人姓名", "需輸入收貨人手機或電話"}, Messages)
        ' None of the ten saves stored an order.
        Assert.Equal("0", goFC.ExecuteParam("Select Count(*) From PO_H Where CustName = ?", lsTag)(0))
    End Sub

    <Fact>
    Public Sub StlS2SwapFollowsIntoTheChildOrdersAndItsRefusals()
        Dim lsTag As String = Tag("W")
        Dim lsChild As String = lsTag & "-1"
        Dim lForm As fmAP601 = ResetForm()
        ' A set order (S1 and two S2 sides) with a deposit short of its amount, and a split-delivery child order.
        goFC.ExecuteParam("Insert Into PO_H (SourceID, OrderType, OrderNo, OrderDate, CustName, Addr, TEL2, INVType, ShipDate, ShipTerm, " &
            "ShipCustName, ShipTEL2, PayedAmt, Amt, Status, StoreID) Values ('S001', '2', ?, ?, ?, 'a@b.c', '0912', '2', ?, '門市自取', ?, '0912', 100, 250, '已付訂', 'S001')",
            lsTag, gOPDate, lsTag, Format(Today.AddDays(30), "yyyy/MM/dd"), lsTag)
        ' The child order is linked to the set order by INVCustName holding the set order's
        ' number.
        goFC.ExecuteParam("Insert Into PO_H (OrderType, OrderNo, CustName, INVCustName) Values ('MD', ?, 'Child', ?)", lsChild, lsTag)
        goFC.ExecuteParam("Insert Into PO_I (OrderNo, ListNo, TypeNo, ItemName, ItemType, ItemCode, Price, Qty, Amt) Values " &
            "(?, 1, 103, '下午茶套餐', 'S1', 'S001', 250, 2, 500), (?, 2, 10001, '紅茶', 'S2', 'D001', 0, 2, 0), (?, 3, 10001, '司康', 'S2', 'K001', 0, 2, 0), " &
            "(?, 1, 10001, '紅茶', 'S2', 'D001', 0, 1, 0)", lsTag, lsTag, lsTag, lsChild)
        Messages.Clear()
        AsBuild("STL", Sub()
                           lForm = Query(lsTag)
                           lForm.fgList.Row = Enumerable.Range(1, lForm.fgList.Rows - 1).First(Function(i) lForm.fgList(i, 3) = lsTag)
                           lForm.cmdUpdate.PerformClick()
                           lForm.cmdUpdS2Item.Visible = True    ' as the STL start shows it
                           lForm.fgItem.Row = 1
                           lForm.cmdUpdS2Item.PerformClick()    ' not an S2 line
                           Key(Of frmNumKey)("2")
                           lForm.cmdDelItem.PerformClick()      ' 修改明細: not fewer than 2
                           lForm.fgItem.Row = 2
                           lForm.cmdDelItem.PerformClick()      ' 修改明細 of a side
                           ' The side on row 2 (紅茶) is swapped for 咖啡. The swap also reaches the
                           ' child's 紅茶 line, which is why the later count expects 2.
                           Answer(Of fmPickBtn)(Sub(f) Btn(f, "咖啡").PerformClick())
                           lForm.cmdUpdS2Item.PerformClick()
                           lForm.cmdExec.PerformClick()
                           ' Once the child is picked up, a further swap of that side is refused.
                           goFC.ExecuteParam("Update PO_H Set Status = '已取貨' Where OrderNo = ?", lsChild)
                           lForm.cmdUpdate.PerformClick()
                           lForm.fgItem.Row = 2
                           lForm.cmdUpdS2Item.PerformClick()
                           lForm.cmdCancel.PerformClick()
                       End Sub)
        Dim lsSwapped As String = goFC.ExecuteParam("Select Count(*) From PO_I Where ((OrderNo = ? And ListNo = 2) Or OrderNo = ?) And ItemName = '咖啡' And ItemCode = 'D002'", lsTag, lsChild)(0)
        Assert.Equal({"非S2品項,無法修正", "輸入數量大於原數量", "本項目為附餐項目, 請調整S1項", "子單已取貨,無法修改S2品項"}, Messages)
        Assert.Equal("2", lsSwapped)
        Assert.Equal("", goFC.ExecuteParam("Select Status From PO_H Where OrderNo = ?", lsTag)(0))   ' 已付訂 dropped: deposit short
    End Sub

    <Fact>
    Public Sub MilkRefusesToModifyAPickedUpOrder()
        Dim lsTag As String = Tag("W")
        Dim lbBrowse As Boolean
        ' The order is marked as picked up directly in the database before the window sees it.
        goFC.ExecuteParam("Update PO_H Set Status = '已取貨' Where OrderNo = ?", AddOrder(lsTag))
        Messages.Clear()
        AsBuild("MILK", Sub()
                            Dim lForm As fmAP601 = Query(lsTag)
                            lForm.cmdUpdate.PerformClick()
                            ' Under the MILK build the modify is refused, so the update button
                            ' stays enabled in browse mode.
                            lbBrowse = lForm.cmdUpdate.Enabled
                        End Sub)
        Assert.Equal({"本訂單已取貨,無法修改"}, Messages)
        Assert.True(lbBrowse)
    End Sub

    <Fact>
    Public Sub FolderButtonKeepsThePickedSendFolder()
        Dim lForm As fmAP601 = ResetForm()
        Dim lsOldShown As String = lForm.textSendDir.Text, lsKept As String = "", lsShown As String = "", liFiles As Integer
        ' Mono's folder browser: its Personal node, then OK.
        Answer(Of Form)(Sub(f)
                            ' The dialog's first TreeView; the Personal node sits under its first
                            ' root.
                            Dim lTree As TreeView = f.Controls.OfType(Of TreeView).First()
                            lTree.SelectedNode = lTree.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Personal")
                            f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                        End Sub)
        ' Nothing leaves the setting as it is. WithSetting restores it afterwards.
        WithSetting("AP7", "AP601", "txtSendDir", Nothing, Sub()
                                                               lForm.TabPage.SelectedIndex = 2     ' 傳送訂單
                                                               lForm.cmdSelectPODir.PerformClick()
                                                               lsKept = GetSetting("AP7", "AP601", "txtSendDir", "")
                                                               lsShown = lForm.textSendDir.Text
                                                               ' The file grid has a header row, so Rows - 1 is the
                                                               ' number of files listed.
                                                               liFiles = lForm.fgFile.Rows - 1
                                                           End Sub)
        lForm.textSendDir.Text = lsOldShown
        Dim lsHome As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        Assert.Equal(lsHome, lsShown)
        Assert.Equal(lsHome, lsKept)
        ' The list shows the folder's PO*.txt and PT*.txt files.
        Assert.Equal(Directory.GetFiles(lsHome, "PO*.txt").Length + Directory.GetFiles(lsHome, "PT*.txt").Length, liFiles)
    End Sub

    <Fact>
    Public Sub SettingsTickIsKeptForTheNextStartAndUsed()
        Dim lForm As fmAP601 = ResetForm()
        Dim lbKept, lbEditable As Boolean
        lForm.chkUnlockSourceID.Checked = True
        Try
            ' A second window made here reads the tick back. Using disposes of it without showing
            ' it.
            Using lNext As New fmAP601
                lbKept = lNext.chkUnlockSourceID.Checked
            End Using
            lForm.cmdAddnew.PerformClick()
            lbEditable = Not lForm.txtSourceID.ReadOnly
            lForm.cmdCancel.PerformClick()
        Finally
            ' Unticking is also kept, which is why "N" is stored at the end.
            lForm.chkUnlockSourceID.Checked = False
        End Try
        Assert.True(lbKept)
        Assert.True(lbEditable)
        Assert.Equal("N", GetSetting(App.EXEName, "fmAP601", "chkUnlockSourceID", ""))
    End Sub

    <Fact>
    Public Sub LogAndErrorFilesOpenOnDoubleClickAndTheClockRuns()
        Dim lForm As fmAP601 = ResetForm()
        Dim lsLogFile As String = gLOGFile
        ' The error file is made to exist, so its viewer opens too.
        File.AppendAllText(gERRFile, "")
        Raise(lForm.lblDate, "DoubleClick")
        Raise(lForm.lblMode, "DoubleClick")
        ' Each file's viewer is a form captioned with the file's path.
        Dim lViewers As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Text = gLOGFile Or f.Text = gERRFile).ToList()
        Dim lsLog As String = lViewers.First(Function(f) f.Text = gLOGFile).Controls(0).Text
        lViewers.ForEach(Sub(f) f.Close())
        ' A file name that doesn't exist makes the double click report it in lblMsg.
        gLOGFile &= ".none"
        Try
            Raise(lForm.lblDate, "DoubleClick")
        Finally
            gLOGFile = lsLogFile
        End Try
        ' Events are pumped for 1.5 seconds so the clock's timer can update lblMode.
        Dim ldEnd As Date = Now.AddSeconds(1.5)
        Do While Now < ldEnd
            Application.DoEvents()
        Loop
        Assert.Equal(2, lViewers.Count)
        Assert.Contains("AP601: U.251030", lsLog)
        Assert.Equal("沒找到檔案:" & lsLogFile & ".none", lForm.lblMsg.Text)
        ' lblMode shows the time as HH:mm:ss. Read as today at that time, it must be within 3
        ' seconds of now.
        Assert.InRange((Now - Date.ParseExact(Today.ToString("yyyy/MM/dd ") & lForm.lblMode.Text, "yyyy/MM/dd HH:mm:ss", Nothing)).TotalSeconds, 0, 3)
    End Sub
End Class
