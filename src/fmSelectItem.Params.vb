' Loads the form's settings into member fields, reprices the selected order row and fills the
' menu-type buttons. initParamReg reads values from goFC.GetParamValue, from GetParamValue and
' from the registry through GetSetting under "AP7". Most values are upper-cased or get a default,
' and the results also switch the up/down buttons and chkChangeItem on or off. SetPriceType
' rewrites the price and amount of the current fgTmp row, then calls CalcTotal. DispMENUTYPE loads
' MENUTYPE rows onto mTypeButtonList and pages them, with the last button acting as a "next page"
' button. All three methods pass errors to bmBase.ErrorProc and then leave through ExitHandler.
Partial Public Class fmSelectItem
    Inherits System.Windows.Forms.Form

#Region "變數設定"
#End Region
#Region "設定參數"
    Private Sub initParamReg()
        On Error GoTo ErrorHandler
        ' sValue is reused for several flags, so the False branch of each lookup clears it;
        ' without that, a "Y" left over from the previous flag would carry into the next test.
        Dim sValue As String = ""

        'UseItemUpDn
        If goFC.GetParamValue("UseItemUpDn", sValue) = False Then
            sValue = ""
        Else
            sValue = UCase(sValue)
        End If
        ' Only an exact "Y" after upper-casing shows the buttons, so "y" counts but "YES" hides
        ' them.
        If sValue = "Y" Then
            cmdItemUp.Visible = True
            cmdItemDown.Visible = True
        Else
            cmdItemUp.Visible = False
            cmdItemDown.Visible = False
        End If

        'chkCountItem   App.Path
        If GetSetting("AP7", "WS", "chkCountItem", "") = "Y" Then
            mvCountItem = "Y"
        Else
            mvCountItem = "N"
        End If

        'DrawerPort     App.path /機碼
        mvCashDrawerPort = GetSetting("AP7", "WS", "DrawerPort", "")
        ' The workstation registry value wins; the parameter lookup only runs when the registry
        ' entry is empty.
        If mvCashDrawerPort = "" Then
            If GetParamValue("CashDrawerPort", mvCashDrawerPort, Nothing) = False Then
                mvCashDrawerPort = ""
            Else
                mvCashDrawerPort = UCase(mvCashDrawerPort)
            End If
        End If

        'Mode5G  無參數
        If GetParamValue("Mode5G", msMode5G, Nothing) = False Then
            msMode5G = ""
        Else
            msMode5G = UCase(msMode5G)
        End If

        'CashDrawerType  傳票參數
        If GetParamValue("CashDrawerType", mvCashDrawerType, Nothing) = False Then
            ' A missing parameter falls back to "EPSON", not to an empty string.
            mvCashDrawerType = "EPSON"
        Else
            mvCashDrawerType = UCase(mvCashDrawerType)
        End If

        'ShowItemNo     傳票參數
        If GetParamValue("DispItemByNo", mvDispItemByNo, Nothing) = False Then
            mvDispItemByNo = "N"
        Else
            mvDispItemByNo = UCase(mvDispItemByNo)
        End If

        'MenuTypeFontSize 菜單類別字体 傳票參數
        If GetParamValue("MenuTypeFontSize", mvMenuTypeFontSize, Nothing) = False Then
            mvMenuTypeFontSize = 12
        Else
            ' Val reads leading digits, so "14pt" gives 14 and is kept, while "abc" gives 0 and
            ' the range check below turns it into 12.
            mvMenuTypeFontSize = Val(mvMenuTypeFontSize)
        End If
        ' The allowed size is 7 to 18. Outside that range it falls back to 12.
        If mvMenuTypeFontSize > 18 _
            Or mvMenuTypeFontSize < 7 Then
            mvMenuTypeFontSize = 12
        End If

        'MenuItemFontSize 菜單項目字体 傳票參數
        If GetParamValue("MenuItemFontSize", mvMenuItemFontSize, Nothing) = False Then
            mvMenuItemFontSize = 11
        Else
            mvMenuItemFontSize = Val(mvMenuItemFontSize)
        End If
        ' The allowed size is 7 to 18. Outside that range it falls back to 11.
        If mvMenuItemFontSize > 18 _
            Or mvMenuItemFontSize < 7 Then
            mvMenuItemFontSize = 11
        End If

        'POS02LeftFormat 左邊顯示格式 傳票參數
        If GetParamValue("POS02LeftFormat", mvPOS02LeftFormat, Nothing) = False Then
            mvPOS02LeftFormat = ""
        End If

        'POSDefTblNo 預設桌號 傳票參數
        If goFC.GetParamValue("POSDefTblNo", mvDefTblNo) = False Then
            mvDefTblNo = ""
        End If

        'DiscountRound參數
        If goFC.GetParamValue("DiscountRound", mvDiscountRound) = False Then
            mvDiscountRound = ""
        Else
            mvDiscountRound = UCase(mvDiscountRound)
        End If

        'VIPDiscount參數
        If goFC.GetParamValue("VIPDiscount", mvVIPDiscount) = False Then
            ' A discount is kept only from 1 to 99; for example "85" stays 85, while "100", "0" or
            ' a missing value all end as 0.
            mvVIPDiscount = 0
        Else
            mvVIPDiscount = ValFS(mvVIPDiscount)
        End If
        If mvVIPDiscount > 99 Or mvVIPDiscount < 1 Then
            mvVIPDiscount = 0
        End If

        'PrintPackCopy參數
        If goFC.GetParamValue("PrintPackCopy", mvPrintPackCopy) = False Then
            mvPrintPackCopy = "N"
        Else
            mvPrintPackCopy = UCase(mvPrintPackCopy)
        End If

        'PrintOrderCopy參數
        If goFC.GetParamValue("PrintOrderCopy", mvPrintOrderCopy) = False Then
            mvPrintOrderCopy = "N"
        Else
            mvPrintOrderCopy = UCase(mvPrintOrderCopy)
        End If

        ' The order copy is on when either the parameter or the KP registry checkbox says "Y"; the
        ' registry can only switch it on, never off.
        If mvPrintOrderCopy <> "Y" Then
            'KP參數之PrintOrderCopy
            If GetSetting("AP7", "KP", "chkPrintOrderCopy", "") = "Y" Then
                mvPrintOrderCopy = "Y"
            End If
        End If

        'PrintCheckCopy
        If goFC.GetParamValue("PrintCheckCopy", mvPrintCheckCopy) = False Then
            mvPrintCheckCopy = "N"
        Else
            mvPrintCheckCopy = UCase(mvPrintCheckCopy)
        End If

        If goFC.GetParamValue("DiscountPassword", mvDiscountPassword) = False Then
            mvDiscountPassword = ""
        Else
            ' The password is trimmed but not upper-cased, so its letter case is kept.
            mvDiscountPassword = Trim(mvDiscountPassword)
        End If

        If goFC.GetParamValue("DiscountNDItem", mvDiscountNDItem) = False Then
            mvDiscountNDItem = ""
        Else
            mvDiscountNDItem = UCase(mvDiscountNDItem)
        End If

        'PrintOrderIN
        If goFC.GetParamValue("PrintOrderIN", mvPrintOrderIN) = False Then
            mvPrintOrderIN = ""
        Else
            mvPrintOrderIN = UCase(mvPrintOrderIN)
        End If

        'PrintLabelTakeOut
        If goFC.GetParamValue("PrintLabelTakeOut", mvPrintLabelTakeOut) = False Then
            mvPrintLabelTakeOut = "N"
        Else
            mvPrintLabelTakeOut = UCase(mvPrintLabelTakeOut)
        End If

        If GetSetting("AP7", "WS", "chkCountItem", "") = "Y" Then
            mvCountItem = "Y"
        Else
            mvCountItem = "N"
        End If

        'PrintCheckOFF 不印帳單 機碼
        If goFC.GetParamValue("PrintCheckOFF", mvPrintCheckOFF) = False Then
            ' Unlike most flags here, a found PrintCheckOFF value is kept exactly as stored,
            ' without UCase.
            mvPrintCheckOFF = "N"   '不印
        End If

        'PrintOrderOFF 不出單 一機碼
        If goFC.GetParamValue("PrintOrderOFF", mvPrintOrderOFF) = False Then
            mvPrintOrderOFF = "N"   '不印
        End If

        'MinAmtCust    傳票參數
        If GetParamValue("MinAmtCust", mvMinAmtCust, Nothing) = False Then
            mvMinAmtCust = 0 '不限制
        Else
            ' Val of missing or non-numeric text is 0, and negatives are also clamped to 0, so 0
            ' always means no minimum.
            mvMinAmtCust = Val(mvMinAmtCust)
            If mvMinAmtCust < 0 Then mvMinAmtCust = 0 '不限制
        End If

        'MinAmtCust2    傳票參數
        If GetParamValue("MinAmtCust2", mvMinAmtCust2, Nothing) = False Then
            mvMinAmtCust2 = 0 '不限制
        Else
            mvMinAmtCust2 = Val(mvMinAmtCust2)
            If mvMinAmtCust2 < 0 Then mvMinAmtCust2 = 0 '不限制
        End If

        'MinAmtTimeB   傳票參數
        If GetParamValue("MinAmtTimeB", mvMinAmtTimeB, Nothing) = False Then
            mvMinAmtTimeB = ""
        End If

        'MinAmtCalcService 傳票參數 計算最低消費作業
        If GetParamValue("MinAmtCalcService", mvMinAmtCalcService, Nothing) = False Then
            mvMinAmtCalcService = ""
        Else
            mvMinAmtCalcService = UCase(mvMinAmtCalcService)
        End If

        'TakeOutNS   傳票參數
        If GetParamValue("TakeOutNS", mvTakeOutNS, Nothing) = False Then
            mvTakeOutNS = ""
        Else
            mvTakeOutNS = UCase(mvTakeOutNS)
        End If

        ' The change-item checkbox shows when either UseChangeItem or BHQ0601ChangeItem is "Y";
        ' the second lookup can only turn it on.
        Dim bShowChangeItem As Boolean = False
        If goFC.GetParamValue("UseChangeItem", sValue) = False Then
            sValue = ""
        Else
            sValue = UCase(sValue)
        End If
        If sValue = "Y" Then
            bShowChangeItem = True
        End If

        If goFC.GetParamValue("BHQ0601ChangeItem", sValue) = False Then
            sValue = ""
        Else
            sValue = UCase(sValue)
        End If
        If sValue = "Y" Then
            bShowChangeItem = True
        End If
        If bShowChangeItem Then
            chkChangeItem.Visible = True
        Else
            chkChangeItem.Visible = False
        End If

ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        bmBase.ErrorProc("initParamReg")
        GoTo ExitHandler
        Resume Next
    End Sub

#End Region

#Region "設定價格種類"

    ''' <summary>
    ''' Works only on the grid's current row, and only when that row index is 1 or more; for other
    ''' rows nothing changes except that focus returns to the grid.
    ''' </summary>
    Private Sub SetPriceType(ByVal psPriceType As String)
        Dim sTempPrice As String
        On Error GoTo ErrorHandler
        Dim lReturn As Decimal
        Dim lQty As Decimal
        Dim lRow As Integer
        Dim sContent As String
        Dim sPriceType As String
        lRow = fgTmp.Row
        If lRow >= 1 Then
            lQty = CDec(fgTmp.Item(lRow, FGTMP_Qty))
            lReturn = ValFS(fgTmp.Item(lRow, FGTMP_Price))
            sPriceType = fgTmp.Item(lRow, FGTMP_PriceType)
            sContent = fgTmp.Item(lRow, FGTMP_PriceCap)
            ' Open-price rows (type "N" or one of the two translated captions) ignore psPriceType
            ' and take a keyed-in price; cancelling the keypad leaves the row unchanged.
            If (sPriceType = "N") Or (sContent = bmBase._T("時價", "")) Or (sContent = bmBase._T("[換]", "")) Then
                If frmNumKey.ShowInput(sTempPrice, bmBase._T("請輸入價格", "") & "..", "") = False Then
                    GoTo ExitHandler
                End If
                ' The sign of the old price is kept: with a stored price of -50 and an entry of
                ' 30, the new price is -30.
                If lReturn < 0 Then
                    lReturn = ValFS(sTempPrice) * -1
                Else
                    lReturn = ValFS(sTempPrice)
                End If
            Else
                ' Codes "1" to "3" copy that level's price, caption and type code into the row;
                ' any other code keeps the current price, so only the amount is recomputed.
                Select Case psPriceType
                    Case "1"
                        lReturn = fgTmp.Item(lRow, FGTMP_Price1)
                        fgTmp.Item(lRow, FGTMP_PriceCap) = fgTmp.Item(lRow, FGTMP_Price1Cap)
                        fgTmp.Item(lRow, FGTMP_PriceType) = psPriceType
                    Case "2"
                        lReturn = fgTmp.Item(lRow, FGTMP_Price2)
                        fgTmp.Item(lRow, FGTMP_PriceCap) = fgTmp.Item(lRow, FGTMP_Price2Cap)
                        fgTmp.Item(lRow, FGTMP_PriceType) = psPriceType
                    Case "3"
                        lReturn = fgTmp.Item(lRow, FGTMP_Price3)
                        fgTmp.Item(lRow, FGTMP_PriceCap) = fgTmp.Item(lRow, FGTMP_Price3Cap)
                        fgTmp.Item(lRow, FGTMP_PriceType) = psPriceType
                End Select
            End If
            fgTmp.Item(lRow, FGTMP_Price) = lReturn
            ' The amount is quantity times price, for example 2 × 45 = 90, and CalcTotal then
            ' refreshes the totals from the grid.
            fgTmp.Item(lRow, FGTMP_Amt) = lQty * lReturn
            CalcTotal()
        End If
ExitHandler:
        On Error Resume Next
        ' Runs on every exit path, including cancel and error, so focus always goes back to the
        ' grid.
        fgTmp.Focus()
        Exit Sub
ErrorHandler:
        bmBase.ErrorProc("SetPriceType")
        GoTo ExitHandler
        Resume Next
    End Sub
#End Region

#Region "顯示MENUTYPE"
    ''' <summary>
    ''' The first query counts all matching types no matter which page is shown, and the loop stops
    ''' once that count is reached. With 25 types and 10 buttons, buttons 0–8 show types 1–9, and
    ''' button 9 becomes "下一頁" tagged with the 10th TypeNo. Called with that TypeNo, the second page
    ''' shows types 10–18 and again tags the 19th. On the third page only 7 rows remain, so the last
    ''' button gets an empty Tag, which lists from the start again.
    ''' </summary>
    Private Sub DispMENUTYPE(ByVal psTypeNo As String)
        On Error GoTo ErrorHandler
        Dim lCount, lTotals As Integer
        Dim oRS As FitsRS
        Dim lRow As Integer
        Dim varTmp As Object
        Dim bTmp As Button
        Dim sMenuID As String
        lTotals = mTypeButtonList.Count
        sMenuID = ""
        If goFC.GetParamValue("MenuID", sMenuID) = False Then
            sMenuID = ""
        Else
            sMenuID = UCase(Trim(sMenuID))
        End If
        ' The count query and the list query must use the same filters (TypeNo below 900, remark
        ' not 'X', and, when MenuID is set, remark empty or containing it); otherwise the count
        ' would not match the rows listed.
        vSQL = "SELECT Count(TypeName) as CountType FROM MENUTYPE"
        vSQL = vSQL & " WHERE TypeNo < 900 "
        vSQL = vSQL & " and ( remark <> 'X' or remark is null ) "
        If sMenuID <> "" Then
            vSQL = vSQL & " and ( remark = '' or remark like " & bmBase.QuotStr("%" & sMenuID & "%", False) & " ) "
        End If
        oRS = goFC.Execute(vSQL, 0)
        ' If the count query returns no row, the buttons are left exactly as they were.
        If oRS.EOF Then GoTo ExitHandler
        lCount = oRS.Item("CountType")
        vSQL = "SELECT TypeNo, TypeName, Remark FROM MENUTYPE"
        vSQL = vSQL & " WHERE TypeNo < 900 "
        vSQL = vSQL & " and ( remark <> 'X' or remark is null ) "
        If sMenuID <> "" Then
            vSQL = vSQL & " and ( remark = '' or remark like " & bmBase.QuotStr("%" & sMenuID & "%", False) & " ) "
        End If
        If psTypeNo <> "" Then
            vSQL = vSQL & " and TypeNo >= " & psTypeNo
        End If
        vSQL = vSQL & " ORDER By TypeNo"
        oRS = goFC.Execute(vSQL, 0)
        lRow = -1
        Do While Not oRS.EOF
            lRow = lRow + 1
            If lRow >= lCount Then
                Exit Do
            End If
            bTmp = mTypeButtonList.Item(lRow)
            bTmp.Visible = True
            ' Each shown button is reset to yellow first, so a colour from an earlier page does
            ' not stay on the button.
            bTmp.BackColor = System.Drawing.Color.Yellow
            ' The last button becomes the paging button only when more types exist than there are
            ' buttons; its Tag is the TypeNo of the first row that did not fit.
            If lRow = lTotals - 1 Then
                If lCount > lTotals Then

                    bTmp.Tag = oRS.Item("TypeNo")
                    bTmp.Text = "下一頁"
                    Exit Do
                End If
            End If
            bTmp.Tag = oRS.Item("TypeNo")
            bTmp.Text = oRS.Item("TypeName")
            varTmp = oRS.Item("Remark")
            ' Only a remark starting with "&H" changes the colour, with Cyan as the fallback.
            ' Other buttons get the yellow AddButtonToPanel gave them.
            If bmBase.LeftFS(varTmp, 2) = "&H" Then
                bTmp.BackColor = bmBase.TranslateColor(varTmp, System.Drawing.Color.Cyan, True)
            End If
            oRS.MoveNext()
        Loop
        ' Buttons after the last filled one are blanked and hidden. On a page reached through
        ' psTypeNo, the last button instead stays visible as "下一頁" with an empty Tag.
        For lCount = lRow + 1 To mTypeButtonList.Count - 1
            bTmp = mTypeButtonList.Item(lCount)
            If psTypeNo <> "" Then
                If lCount = mTypeButtonList.Count - 1 Then
                    bTmp.Tag = ""
                    bTmp.Text = "下一頁"
                Else
                    bTmp.Text = ""
                    bTmp.Visible = False
                End If
            Else
                bTmp.Text = ""
                bTmp.Visible = False
            End If
        Next
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        bmBase.ErrorProc("DispMENUTYPE")
        GoTo ExitHandler
        Resume Next
    End Sub
#End Region

End Class
