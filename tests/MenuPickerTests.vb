Option Strict Off
Option Explicit On

Imports System.Linq
Imports System.Windows.Forms

''' <summary>
''' The menu picker fmSelectItem (新增明細), opened as fmAP601 opens it, on the seed menu: one test a job,
''' then the rules they rest on (discount arithmetic, the password, a set item's side rows, quantity 0).
''' </summary>
Public Class MenuPickerTests
    Inherits UITest
    ''' <summary>
    ''' Holds lblSubTotal's text as Pick reads it after the picker closes and before its lines are
    ''' cleared; each test reads it only after its own Pick call.
    ''' </summary>
    Private msSubTotal As String

    ''' <summary>
    ''' Opens the picker as fmAP601 does (ShowForm; pForm, or the program's own), runs pAction in it, then
    ''' 離開; gives back its lines as "name|price caption|qty|amount|note" (the 小計 in msSubTotal) and
    ''' empties it as fmAP601 does.
    ''' </summary>
    Private Function Pick(pAction As Action(Of fmSelectItem), Optional pForm As fmSelectItem = Nothing) As List(Of String)
        MainForm()
        ' Without pForm the program's default fmSelectItem is used, and it is shared across tests,
        ' so Pick must leave its grid empty at the end.
        Dim lForm As fmSelectItem = If(pForm, AP601.My.MyProject.Forms.fmSelectItem)
        ' The answer is set up before ShowForm is called so that it is in place when the picker is
        ' shown; pAction runs first and 離開 always ends the session.
        Answer(Of fmSelectItem)(Sub(f)
                                    pAction(f)
                                    f.cmdExit.PerformClick()
                                End Sub)
        lForm.ShowForm()
        ' Read after ShowForm returns, while the grid and label still hold the session's result.
        msSubTotal = lForm.lblSubTotal.Text
        ' Row 0 is the grid's header, so rows 1 to Rows-1 are the lines; Range(1, 0) gives an
        ' empty list when nothing was added. Columns 1, 2, 3, 4 and 10 give name, price caption,
        ' quantity, amount and note.
        Pick = Enumerable.Range(1, lForm.fgTmp.Rows - 1).Select(Function(i) String.Join("|", lForm.fgTmp(i, 1), lForm.fgTmp(i, 2), lForm.fgTmp(i, 3), lForm.fgTmp(i, 4), lForm.fgTmp(i, 10))).ToList()
        ' Keeping only the header row means the next Pick on the shared form starts with no lines.
        lForm.fgTmp.Rows = 1
    End Function

    ''' <summary>Taps the category, then each item of it.</summary>
    Private Sub Tap(f As fmSelectItem, psType As String, ParamArray psItems() As String)
        ' The category goes first because items are looked for among pnlMenuItem's buttons; with
        ' no items given, Tap only switches the category.
        Btn(f.pnlMenuType, psType).PerformClick()
        For Each lsItem As String In psItems
            Btn(f.pnlMenuItem, lsItem).PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' Types psKeys on the form's keyboard (its KeyPress, as KeyPreview hands it the keys; SendKeys reaches no
    ''' window under Xvfb without a window manager).
    ''' </summary>
    Private Sub TypeKeys(f As Form, psKeys As String)
        For Each lc As Char In psKeys
            ' Each character, including vbCr for Enter, is raised on the form itself, so nothing
            ' here depends on focus or a window manager.
            Raise(f, "KeyPress", New KeyPressEventArgs(lc))
        Next
    End Sub

    <Fact>
    Public Sub OpensOnTheFirstCategoryAndPagesCategoriesAndItems()
        MainForm()
        ' generate_series is inclusive, so this adds the 34 categories 201 to 234, enough to push
        ' the category buttons onto a second page.
        goFC.ExecuteParam("Insert Into MENUTYPE (TypeNo, TypeName) Select n, 'T' || n From generate_series(?, ?) n", 201, 234)
        ' A form of its own, disposed in Finally, so the shared default instance never sees these
        ' extra categories.
        Dim lForm As New fmSelectItem
        Dim lbFirst, lbPage2, lbBack, lbFrench, lbPrev As Boolean, liTypes As Integer
        Try
            Dim lsLines = Pick(Sub(f)
                                   lbFirst = Btn(f.pnlMenuItem, "草莓蛋糕") IsNot Nothing
                                   liTypes = f.pnlMenuType.Controls.Cast(Of Control).Count(Function(c) c.Visible)
                                   Btn(f.pnlMenuType, "下一頁").PerformClick()
                                   lbPage2 = Btn(f.pnlMenuType, "T233") IsNot Nothing AndAlso Btn(f.pnlMenuType, "蛋糕") Is Nothing
                                   ' With only two pages, a second 下一頁 goes back to the first
                                   ' page, which lbBack checks.
                                   Btn(f.pnlMenuType, "下一頁").PerformClick()
                                   lbBack = Btn(f.pnlMenuType, "蛋糕") IsNot Nothing
                                   ' The item is tapped only after paging back, so a category
                                   ' button found after paging still opens the right items.
                                   Btn(f.pnlMenuItem, "草莓蛋糕").PerformClick()
                                   Btn(f.pnlMenuType, "麵包").PerformClick()
                                   f.cmdNextPage.PerformClick()
                                   lbFrench = Btn(f.pnlMenuItem, "法國麵包") IsNot Nothing AndAlso Btn(f.pnlMenuItem, "菠蘿麵包") Is Nothing
                                   f.cmdPrevPage.PerformClick()
                                   lbPrev = Btn(f.pnlMenuItem, "菠蘿麵包") IsNot Nothing
                               End Sub, lForm)
            Assert.True(lbFirst)
            Assert.Equal(36, liTypes)
            Assert.True(lbPage2)
            Assert.True(lbBack)
            ' Only the cake was added; paging categories or items adds no line.
            Assert.Equal({"草莓蛋糕|6吋|1|450|"}, lsLines)
            Assert.True(lbFrench)
            Assert.True(lbPrev)
        Finally
            lForm.Dispose()
            ' Removes exactly the categories inserted above, whether or not the asserts passed.
            goFC.ExecuteParam("Delete From MENUTYPE Where TypeNo Between ? And ?", 201, 234)
        End Try
    End Sub

    <Fact>
    Public Sub AddsAnItemByItsButtonOrByItsCodeAndEnter()
        Dim lsLines = Pick(Sub(f)
                               Tap(f, "蛋糕", "草莓蛋糕")
                               ' B001 is typed as a code and Enter adds its item at that item's
                               ' own price.
                               TypeKeys(f, "B001" & vbCr)
                           End Sub)
        Assert.Equal({"草莓蛋糕|6吋|1|450|", "菠蘿麵包|單價|1|35|"}, lsLines)
        ' 450 + 35 = 485.
        Assert.Equal("485", msSubTotal)
    End Sub

    <Fact>
    Public Sub OpenPriceItemAsksItsPriceAndRefusedItemsAddNoLine()
        Messages.Clear()
        Dim lsLines = Pick(Sub(f)
                               ' Two answers are queued for the two open-price prompts: one is
                               ' cancelled and adds no line, the other enters 1200, so two taps
                               ' leave one line.
                               Click(Of frmNumKey)("cmdCancel")
                               Key(Of frmNumKey)("1200")
                               Tap(f, "蛋糕", "客製蛋糕", "客製蛋糕")
                               Tap(f, "麵包", "季節麵包")
                               ' An unknown code adds no line and is reported with the code in the
                               ' message.
                               TypeKeys(f, "X99" & vbCr)
                           End Sub)
        Assert.Equal({"客製蛋糕|時價|1|1200|"}, lsLines)
        Assert.Contains("本品項已暫停出售...", Messages)
        Assert.Contains("找不到對應品項!. 代碼:X99", Messages)
    End Sub

    <Fact>
    Public Sub SetItemBringsItsSideItems()
        Dim lsTypes As String = ""
        Dim lsLines = Pick(Sub(f)
                               ' The set asks its side items through fmSetAuto; the two queued
                               ' answers pick cmdItem1 in turn.
                               Click(Of fmSetAuto)("cmdItem1")
                               Click(Of fmSetAuto)("cmdItem1")
                               Tap(f, "套餐", "下午茶套餐")
                               ' Column 7 of both side rows is read before Pick clears the grid.
                               lsTypes = f.fgTmp(2, 7) & f.fgTmp(3, 7)
                           End Sub)
        ' Side items come in right under their set at amount 0; only the set carries the 250.
        Assert.Equal({"下午茶套餐|單價|1|250|", "咖啡|單價|1|0|", "瑪德蓮|單價|1|0|"}, lsLines)
        Assert.Equal("S2S2", lsTypes)
    End Sub

    <Fact>
    Public Sub ChangeItemSwapsASideItemAndRefusesAMainOne()
        Dim lbShown As Boolean
        Messages.Clear()
        Dim lsLines = Pick(Sub(f)
                               lbShown = f.chkChangeItem.Visible
                               Click(Of fmSetAuto)("cmdItem0")
                               Click(Of fmSetAuto)("cmdItem0")
                               Tap(f, "套餐", "下午茶套餐")
                               Btn(f.pnlMenuType, "麵包").PerformClick()
                               ' Row 2 is a side row of the set, so the change replaces it with
                               ' 紅豆麵包, marked [換] at 0.
                               f.fgTmp.Row = 2
                               f.chkChangeItem.Checked = True
                               Btn(f.pnlMenuItem, "紅豆麵包").PerformClick()
                               ' Row 1 is the set itself, so the same change is refused with the
                               ' message asserted below.
                               f.fgTmp.Row = 1
                               f.chkChangeItem.Checked = True
                               Btn(f.pnlMenuItem, "紅豆麵包").PerformClick()
                               Tap(f, "蛋糕", "草莓蛋糕")                        ' 2 of 3 refused: the line keeps 3
                               ' The queued 3 answers cmdQty, giving 3 × 450 = 1350.
                               Key(Of frmNumKey)("3")
                               f.cmdQty.PerformClick()
                               f.chkChangeItem.Checked = True
                               Key(Of frmNumKey)("2")
                               Btn(f.pnlMenuItem, "巧克力蛋糕").PerformClick()
                           End Sub)
        Assert.True(lbShown)
        ' 司康, the set's other side item, is untouched by the swap.
        Assert.Equal({"下午茶套餐|單價|1|250|", "紅豆麵包|[換]|1|0|", "司康|單價|1|0|", "草莓蛋糕|6吋|3|1350|"}, lsLines)
        Assert.Contains("並非附餐項目, 無法換菜", Messages)
    End Sub

    <Fact>
    Public Sub QuantityPlusAndMinusChangeTheLine()
        Dim lsLines = Pick(Sub(f)
                               Tap(f, "蛋糕", "草莓蛋糕", "巧克力蛋糕")
                               f.fgTmp.Row = 1
                               Key(Of frmNumKey)("3")
                               ' The queued 3 sets row 1's quantity; +1 makes 4, two −1 make 2,
                               ' and 2 × 450 = 900.
                               f.cmdQty.PerformClick()
                               f.cmdQtyAdd.PerformClick()
                               f.cmdQtyMinus.PerformClick()
                               f.cmdQtyMinus.PerformClick()
                               f.fgTmp.Row = 2
                               ' Row 2 holds quantity 1, so −1 brings it to 0 and removes the
                               ' line.
                               f.cmdQtyMinus.PerformClick()
                           End Sub)
        Assert.Equal({"草莓蛋糕|6吋|2|900|"}, lsLines)
        Assert.Equal("900", msSubTotal)
    End Sub

    <Fact>
    Public Sub SideItemsFollowTheirSetAndQuantityZeroRemovesThem()
        Dim lsQtys As String = ""
        Dim lsLines = Pick(Sub(f)
                               ' Two answers for the set's two side items, queued before the set
                               ' is tapped.
                               Click(Of fmSetAuto)("cmdItem0")
                               Click(Of fmSetAuto)("cmdItem0")
                               Tap(f, "蛋糕", "草莓蛋糕")
                               Tap(f, "套餐", "下午茶套餐")
                               f.fgTmp.Row = 2
                               ' cmdQtyAdd on the set row needs this confirmation, queued before
                               ' the click.
                               Click(Of frmSure)("cmdOK")
                               f.cmdQtyAdd.PerformClick()
                               ' The set and both side rows each read 2, and the subtotal is 450 +
                               ' 2 × 250 = 950, the sides still adding nothing.
                               lsQtys = f.fgTmp(2, 3) & f.fgTmp(3, 3) & f.fgTmp(4, 3) & "/" & f.lblSubTotal.Text
                               Key(Of frmNumKey)("0")
                               ' Quantity 0 on the set removes the set row and both side rows.
                               f.cmdQty.PerformClick()
                           End Sub)
        Assert.Equal("222/950", lsQtys)
        Assert.Equal({"草莓蛋糕|6吋|1|450|"}, lsLines)
        Assert.Equal("450", msSubTotal)
    End Sub

    <Fact>
    Public Sub PriceLevelButtonSetsThePriceAndTheSubtotal()
        Dim lsLines = Pick(Sub(f)
                               Tap(f, "蛋糕", "草莓蛋糕")
                               ' The second price level switches the caption and price of the
                               ' selected line, and the subtotal follows.
                               f.cmdPrice2.PerformClick()
                           End Sub)
        Assert.Equal({"草莓蛋糕|8吋|1|650|"}, lsLines)
        Assert.Equal("650", msSubTotal)
    End Sub

    ''' <summary>
    ''' A note and a quick note with its surcharge go on the line, 清除 takes both off again; an item of
    ''' 自帶口味 (Remark AN) asks its note as it is added and takes the surcharge into price and amount.
    ''' </summary>
    <Fact>
    Public Sub NotesPutTheNoteAndItsSurchargeOnTheLine()
        Dim lsNoted As String = "", lsCleared As String = "", lsLines As List(Of String)
        ' Remark AN makes this item ask for its note as it is added; Finally puts the Remark back
        ' to ''.
        goFC.ExecuteParam("Update MENUITEM Set Remark = 'AN' Where ItemName = '巧克力蛋糕'")
        Try
            lsLines = Pick(Sub(f)
                                   Tap(f, "蛋糕", "草莓蛋糕")
                                   Click(Of fmItemNote)("cmdItem0")
                                   f.cmdItemNote.PerformClick()
                                   Btn(f.pnlMenuNote, "加鮮奶油").PerformClick()
                                   ' 450 + 30 surcharge = 480, the note joining the chosen note
                                   ' and the quick note with a dot.
                                   lsNoted = String.Join("|", f.fgTmp(1, 4), f.fgTmp(1, 10), f.lblSubTotal.Text)
                                   Click(Of fmItemNote)("cmdItem4")                     ' 清除
                                   f.cmdItemNote.PerformClick()
                                   lsCleared = String.Join("|", f.fgTmp(1, 4), f.fgTmp(1, 10), f.lblSubTotal.Text)
                                   Click(Of fmItemNote)("cmdItem3")                     ' 加鮮奶油 +30
                                   Tap(f, "蛋糕", "巧克力蛋糕")
                               End Sub)
        Finally
            goFC.ExecuteParam("Update MENUITEM Set Remark = '' Where ItemName = '巧克力蛋糕'")
        End Try
        ' The subtotal moves with the line's amount.
        Assert.Equal("480|少糖.加鮮奶油|480", lsNoted)
        Assert.Equal("450||450", lsCleared)
        Assert.Equal({"草莓蛋糕|6吋|1|450|", "巧克力蛋糕|6吋|1|510|加鮮奶油"}, lsLines)
        ' 450 + (480 + 30) = 960; the note asked for as the item is added lands in column 10.
        Assert.Equal("960", msSubTotal)
    End Sub

    ''' <summary>A category with more notes than buttons shows them a page at a time, each once, 下一頁 on the last button.</summary>
    <Fact>
    Public Sub NotesPageOnTheLastButton()
        MainForm()
        ' ListNo 3 to 9 adds seven notes N3 to N9 to category 102, after its two existing notes.
        goFC.ExecuteParam("Insert Into MENUNOTE (TypeNo, ListNo, ItemNote) Select 102, n, 'N' || n From generate_series(?, ?) n", 3, 9)
        Dim lsPages As String = ""
        Dim lNotes = Function(f As fmSelectItem) String.Join(",", f.pnlMenuNote.Controls.Cast(Of Control).Where(Function(c) c.Visible).Select(Function(c) c.Text))
        Try
            Pick(Sub(f)
                     Tap(f, "蛋糕")                                              ' 4 notes: the last button hidden
                     Tap(f, "麵包")
                     ' Nine notes over eight buttons: seven notes and 下一頁 fill the first page,
                     ' then N8, N9 and 下一頁 fill the second, with no note shown twice.
                     lsPages = lNotes(f)
                     Btn(f.pnlMenuNote, "下一頁").PerformClick()
                     lsPages &= "/" & lNotes(f)
                 End Sub)
        Finally
            goFC.ExecuteParam("Delete From MENUNOTE Where TypeNo = 102 And ListNo Between ? And ?", 3, 9)
        End Try
        Assert.Equal("切片,加熱,N3,N4,N5,N6,N7,下一頁/N8,N9,下一頁", lsPages)
    End Sub

    ''' <summary>
    ''' The category's Discount (the percent kept) reaches the line's price and amount; an item whose
    ''' first price is the 0.01 marker takes its second, discounted or not.
    ''' </summary>
    <Fact>
    Public Sub ItemTakesItsCategoryDiscountAndItsFirstRealPrice()
        MainForm()
        ' Price1 and Price3 hold the 0.01 marker, so the item must show Price2 (8吋, 100).
        goFC.ExecuteParam("Insert Into MENUITEM (TypeNo, ItemNo, ItemName, ItemCode, ItemType, Price1, Price2, Price3) Values (101, 9, '水果塔', 'C009', 'NT', 0.01, 100, 0.01)")
        Dim lsLines As List(Of String)
        Try
            lsLines = Pick(Sub(f)
                               Tap(f, "蛋糕", "水果塔")
                               ' Changed between taps, so the first 水果塔 line keeps 100 while lines
                               ' added later take the discount read at their own tap.
                               goFC.ExecuteParam("Update MENUTYPE Set Discount = 90 Where TypeNo = 101")
                               Tap(f, "蛋糕", "草莓蛋糕", "水果塔")
                           End Sub)
        Finally
            goFC.ExecuteParam("Update MENUTYPE Set Discount = 0 Where TypeNo = 101")
            goFC.ExecuteParam("Delete From MENUITEM Where ItemCode = 'C009'")
        End Try
        ' 450 × 90% = 405 and 100 × 90% = 90; 100 + 405 + 90 = 595.
        Assert.Equal({"水果塔|8吋|1|100|", "草莓蛋糕|6吋|1|405|", "水果塔|8吋|1|90|"}, lsLines)
        Assert.Equal("595", msSubTotal)
    End Sub

    <Fact>
    Public Sub LineDiscountsTakeTheCodeAndRefuseALineAlreadyDiscounted()
        Messages.Clear()
        Dim lsLines = Pick(Sub(f)
                               Tap(f, "蛋糕", "草莓蛋糕", "巧克力蛋糕")
                               f.fgTmp.Row = 1
                               ' Row 1 gets quantity 0.5, so its amount is 225 before the
                               ' discount.
                               Key(Of frmNumKey)("0.5")
                               f.cmdQty.PerformClick()
                               PickCode("90%")
                               f.cmdItemDiscount.PerformClick()
                               ' No code is queued for the repeat tap; it is expected to be
                               ' refused with the first message asserted below.
                               f.cmdItemDiscount.PerformClick()
                               f.fgTmp.Row = 2
                               PickCode("80%")
                               ' Unlike cmdItemDiscount, cmdItemDO leaves the line's amount and
                               ' adds a negative line: 480 × 20% = 96.
                               f.cmdItemDO.PerformClick()
                               f.fgTmp.Row = 2
                               f.cmdItemDO.PerformClick()
                           End Sub)
        ' 225 × 90% = 202.5; lines that carry a discount get ND in front of their price caption.
        Assert.Equal({"草莓蛋糕|6吋90%|0.5|202.5|", "巧克力蛋糕|ND6吋|1|480|", "巧克力蛋糕-八折|ND|1|-96|"}, lsLines)
        ' 202.5 + 480 − 96 = 586.5, shown as 587.
        Assert.Equal("587", msSubTotal)
        Assert.Contains("本品項已折扣過,請先恢復原價再折扣", Messages)
        Assert.Contains("本品項已折扣過,請先恢復原價再折價", Messages)
    End Sub

    <Fact>
    Public Sub TotalDiscountAddsOneNegativeLine()
        Dim lsKind As String = ""
        Dim lsLines = Pick(Sub(f)
                               Tap(f, "蛋糕", "草莓蛋糕", "巧克力蛋糕")
                               PickCode("90%")
                               f.cmdTotalDO.PerformClick()
                               ' Columns 6, 7 and 9 of the discount line, read before the grid is
                               ' cleared.
                               lsKind = f.fgTmp(3, 6) & f.fgTmp(3, 7) & f.fgTmp(3, 9)
                           End Sub)
        ' 10% of 450 + 480 = 930 is 93, added as one line with quantity 1.
        Assert.Equal("總額折價-九折|ND|1|-93|", lsLines(2))
        Assert.Equal("DNSDO", lsKind)
        Assert.Equal("837", msSubTotal)
    End Sub

    <Fact>
    Public Sub DiscountAmountsArePercentRoundedPerPortionOrTyped()
        Dim lsLines = Pick(Sub(f)
                               Tap(f, "麵包", "菠蘿麵包")
                               Key(Of frmNumKey)("3")
                               f.cmdQty.PerformClick()
                               ' The queued 2 is the discount's portion count, so the line reads
                               ' quantity 2 and −6, that is 3 a portion.
                               Key(Of frmNumKey)("2")
                               PickCode("90%")
                               f.cmdItemDO.PerformClick()
                               PickCode("90%")
                               ' The total discount is taken on 105 − 6 = 99, and 10% of that,
                               ' 9.9, gives −10.
                               f.cmdTotalDO.PerformClick()
                               PickCode("S")
                               Key(Of frmNumKey)("9")
                               ' Code S takes the amount from the queued 9 instead of a percent.
                               f.cmdTotalDO.PerformClick()
                           End Sub)
        Assert.Equal({"菠蘿麵包|ND單價|3|105|", "菠蘿麵包-九折|ND|2|-6|", "總額折價-九折|ND|1|-10|", "總額折價-折價(輸入金額)|ND|1|-9|"}, lsLines)
        ' 105 − 6 − 10 − 9 = 80.
        Assert.Equal("80", msSubTotal)
    End Sub

    <Fact>
    Public Sub DiscountsAskThePasswordWhenOneIsSet()
        MainForm()
        ' Once DiscountPassword is set, each discount first asks for it; Finally removes the row.
        goFC.ExecuteParam("Insert Into Param (ParamName, ParamValue) Values ('DiscountPassword', ?)", "1234")
        Dim lForm As New fmSelectItem, lsShown As String = Nothing
        Try
            Messages.Clear()
            Dim lsLines = Pick(Sub(f)
                                   Btn(f.pnlMenuItem, "草莓蛋糕").PerformClick()
                                   ' The wrong password refuses the total discount, so no line is
                                   ' added for it.
                                   Key(Of frmNumKey)("0000")
                                   f.cmdTotalDO.PerformClick()
                                   Key(Of frmNumKey)("1234")
                                   PickCode("90%")
                                   f.cmdItemDO.PerformClick()
                                   Btn(f.pnlMenuItem, "巧克力蛋糕").PerformClick()
                                   Key(Of frmNumKey)("1234")
                                   PickCode("S")
                                   ' Queued last, so it answers the amount prompt that code S
                                   ' brings up after the password and the code.
                                   Answer(Of frmNumKey)(Sub(k)
                                                            lsShown = k.txtValue.Text          ' the amount prompt starts empty
                                                            k.txtValue.Text = "50"
                                                            k.cmdOK.PerformClick()
                                                        End Sub)
                                   f.cmdItemDO.PerformClick()
                               End Sub, lForm)
            Assert.Contains("折扣密碼錯誤(DiscountPassword)", Messages)
            Assert.Equal("", lsShown)
            ' 450 × 10% = 45; the typed 50 becomes −50.
            Assert.Equal({"草莓蛋糕|ND6吋|1|450|", "草莓蛋糕-九折|ND|1|-45|", "巧克力蛋糕|ND6吋|1|480|", "巧克力蛋糕-折價(輸入金額)|ND|1|-50|"}, lsLines)
        Finally
            lForm.Dispose()
            goFC.ExecuteParam("Delete From Param Where ParamName = 'DiscountPassword'")
        End Try
    End Sub

    <Fact>
    Public Sub FreeMakesTheLineFreeAndATapMoreUndoesIt()
        Dim lsFree As String = ""
        Dim lsLines = Pick(Sub(f)
                               Tap(f, "蛋糕", "草莓蛋糕")
                               ' F is the code cmdFree asks for.
                               PickCode("F")
                               f.cmdFree.PerformClick()
                               ' The amount, columns 10 and 11, and a subtotal of 0 show the line
                               ' made free.
                               lsFree = f.fgTmp(1, 4) & f.fgTmp(1, 10) & f.fgTmp(1, 11) & "/" & f.lblSubTotal.Text
                               ' A second tap undoes it, bringing back the 450 asserted below.
                               f.cmdFree.PerformClick()
                           End Sub)
        Assert.Equal("0.公關F/0", lsFree)
        Assert.Equal({"草莓蛋糕|6吋|1|450|"}, lsLines)
        Assert.Equal("450", msSubTotal)
    End Sub

    <Fact>
    Public Sub UpAndDownMoveTheLine()
        Dim lsUp As String = ""
        Dim lsLines = Pick(Sub(f)
                               ' Queued for the open-price prompt of 客製蛋糕, tapped last below.
                               Key(Of frmNumKey)("100")
                               Tap(f, "蛋糕", "草莓蛋糕", "巧克力蛋糕", "客製蛋糕")
                               f.fgTmp.Row = 2
                               f.cmdItemUp.PerformClick()
                               ' Row 1 is already the top, so the second Up leaves the order as
                               ' lsUp shows.
                               f.cmdItemUp.PerformClick()
                               lsUp = f.fgTmp(1, 1) & f.fgTmp(2, 1)
                               ' The selection moves with the line, so the two Downs carry 巧克力蛋糕
                               ' from row 1 to row 3.
                               f.cmdItemDown.PerformClick()
                               f.cmdItemDown.PerformClick()
                           End Sub)
        Assert.Equal("巧克力蛋糕草莓蛋糕", lsUp)
        Assert.Equal({"草莓蛋糕|6吋|1|450|", "客製蛋糕|時價|1|100|", "巧克力蛋糕|6吋|1|480|"}, lsLines)
    End Sub

    <Fact>
    Public Sub ConfirmHandsTheLinesToTheMainWindowAndExitCloses()
        Dim lForm As fmAP601 = MainForm()
        Dim lbExit As Boolean = True
        lForm.cmdAddnew.PerformClick()
        Answer(Of fmSelectItem)(Sub(f)
                                    Tap(f, "蛋糕", "草莓蛋糕", "巧克力蛋糕")
                                    f.cmdTotalDO.PerformClick()
                                    f.cmdOK.PerformClick()
                                End Sub)
        ' Queued outside the picker's handler, it answers the code that cmdTotalDO asks inside it.
        PickCode("90%")
        lForm.cmdAddItem.PerformClick()
        ' Columns 12, 17 and 18 of the main window's grid show each confirmed line's name, amount
        ' and the DO mark of the discount line.
        Dim lsItems = Enumerable.Range(1, lForm.fgItem.Rows - 1).Select(Function(i) lForm.fgItem(i, 12) & "|" & lForm.fgItem(i, 17) & "|" & lForm.fgItem(i, 18)).ToList()
        Dim lsAmt As String = lForm.txtAmt.Text
        lForm.cmdCancel.PerformClick()
        Click(Of fmSelectItem)("cmdExit")
        ' lbExit starts True, so the False here can only come from this ShowForm call ending on
        ' 離開.
        lbExit = AP601.My.MyProject.Forms.fmSelectItem.ShowForm()
        Assert.Equal({"草莓蛋糕|450|", "巧克力蛋糕|480|", "總額折價-九折|-93|DO"}, lsItems)
        Assert.Equal("837", lsAmt)
        Assert.False(lbExit)
        ' The picker opens empty again after a confirm, with its subtotal back to 0.
        Assert.Equal("0", AP601.My.MyProject.Forms.fmSelectItem.lblSubTotal.Text)
    End Sub
End Class
