' Edits the lines of the fgTmp grid in a modal item-selection dialog: quantity, percentage
' discount, free or repair marking and price-button captions. Each handler works on the selected
' row, and row 0 is the header. Handlers write the Qty, Price, Amt, PriceType, PriceCap, ItemNote
' and DelMark columns, then call CalcTotal so the totals follow the edit. The quantity handlers
' also pass the new quantity to AdjustS2Qty first. ShowForm clears mbOK, recounts and shows the
' dialog. cmdOK is the only code here that sets mbOK, so closing the dialog any other way returns
' False.
Imports ADODB
Partial Public Class fmSelectItem
    Inherits System.Windows.Forms.Form

    Dim msEDC_TYPE As String = ""
    Dim msCCardPayType As String = ""
    Dim msCUP_PayType As String = ""

    Dim msInCode As String = ""
    ''' <summary>
    ''' These fields are declared without As, so they hold Object values. Most start as an empty
    ''' string, and this one starts as "Y".
    ''' </summary>
    Dim mvPOS02HideS2Item = "Y"
    Dim mvKPbyArea = ""
    ''' <summary>
    ''' cmdItemDiscount_Click asks for a password only when this is not empty, and the typed text
    ''' must match it exactly.
    ''' </summary>
    Dim mvDiscountPassword = ""
    Dim mvCountItem = ""
    Dim mvTblHold = ""
    Dim mvOrderHSendTime = ""
    Dim mvCCARD_PAY = 0
    Dim mvPrintOrderCopy = ""
    Dim mvPrintPackCopy = ""
    Dim mvPrintCheckCopy = ""
    Dim mvInitCDtext = ""

    Private mTypeButtonList As List(Of Button) = New List(Of Button)
    Private mItemButtonList As List(Of Button) = New List(Of Button)
    Private mNoteButtonList As List(Of Button) = New List(Of Button)


    Dim miTypeNo As Integer = 0
    Dim msTypeName As String = ""


    ''' <summary>
    ''' ShowForm returns this flag after ShowDialog ends.
    ''' </summary>
    Private mbOK As Boolean = False

    ''' <summary>
    ''' Sets the captions of the three price buttons from the selected row. A price equal to
    ''' C_ITEMPRICEOFF hides its button. Price 1 stays visible with no caption, using the "價格" label
    ''' before the price. Prices 2 and 3 are hidden when their caption is empty. For example,
    ''' caption "Large" and price 120 give "Large" over "120". Because of Resume Next, a failing
    ''' step is skipped and the button keeps its earlier text.
    ''' </summary>
    Private Sub AdjustPriceButton()
        On Error Resume Next
        Dim liRow As Integer
        liRow = fgTmp.Row
        If Val(fgTmp.Item(liRow, FGTMP_Price1)) = C_ITEMPRICEOFF Then
            cmdPrice1.Visible = False
        Else
            If fgTmp.Item(liRow, FGTMP_Price1Cap) = "" Then
                cmdPrice1.Text = _T("價格", "") & fgTmp.Item(liRow, FGTMP_Price1)
            Else
                cmdPrice1.Text = fgTmp.Item(liRow, FGTMP_Price1Cap) & vbCrLf & fgTmp.Item(liRow, FGTMP_Price1)
            End If
            cmdPrice1.Visible = True
        End If

        If Val(fgTmp.Item(liRow, FGTMP_Price2)) = C_ITEMPRICEOFF Then
            cmdPrice2.Visible = False
        ElseIf fgTmp.Item(liRow, FGTMP_Price2Cap) = "" Then
            cmdPrice2.Text = ""
            cmdPrice2.Visible = False
        Else
            cmdPrice2.Text = fgTmp.Item(liRow, FGTMP_Price2Cap) & vbCrLf & fgTmp.Item(liRow, FGTMP_Price2)
            cmdPrice2.Visible = True
        End If

        If Val(fgTmp.Item(liRow, FGTMP_Price3)) = C_ITEMPRICEOFF Then
            cmdPrice3.Visible = False
        ElseIf fgTmp.Item(liRow, FGTMP_Price3Cap) = "" Then
            cmdPrice3.Text = ""
            cmdPrice3.Visible = False
        Else
            cmdPrice3.Text = fgTmp.Item(liRow, FGTMP_Price3Cap) & vbCrLf & fgTmp.Item(liRow, FGTMP_Price3)
            cmdPrice3.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Asks for a new quantity and reprices the row as quantity times the current Price. For
    ''' example, 3 at 45 gives 135. Input that Val reads as 0, including non-numeric text, removes
    ''' the row. Negative input is kept and gives a negative amount.
    ''' </summary>
    Private Sub cmdQty_Click(sender As Object, e As EventArgs) Handles cmdQty.Click
        On Error GoTo ErrHand
        Dim ldYuan As Decimal, ldPrice As Decimal, ldQty As Decimal, liRow As Integer, lsQty As String
        Dim lsMsg$
        lsQty = ""
        If fgTmp.Row >= 1 Then
            liRow = fgTmp.Row
            ' For this customer setting, S2, SX and A1 rows cannot be changed here, and the
            ' message points the user to the S1 line.
            If bmBK3.gvCustApp = "IXLATO" Then
                Select Case fgTmp.Item(liRow, FGTMP_ItemType)
                    Case "S2", "SX", "A1"
                        lsMsg = "本項目為附餐項目, 請調整S1項"
                        frmMsg.ShowMsg(lsMsg, "", False)
                        Exit Sub
                End Select
            End If
            If frmNumKey.ShowInput(lsQty, "", "") = False Then Exit Sub
            ldQty = Val(lsQty)
            If ldQty = 0 Then
                ' AdjustS2Qty gets the zero while the row is still selected, before RemoveItem
                ' drops it.
                AdjustS2Qty(ldQty)
                fgTmp.RemoveItem(liRow)
                CalcTotal()
                Exit Sub
            End If

            ldPrice = fgTmp.Item(liRow, FGTMP_Price)
            ldYuan = ldQty * ldPrice
            fgTmp.Item(liRow, FGTMP_Qty) = ldQty
            fgTmp.Item(liRow, FGTMP_Amt) = ldYuan
            AdjustS2Qty(ldQty)
            CalcTotal()
        End If
        On Error Resume Next
        Exit Sub
' ErrorProc logs the failure, and Resume Next continues with the statement after the one that
' failed. Later steps such as CalcTotal still run.
ErrHand:
        ErrorProc("cmdQty_Click")
        Resume Next
    End Sub
    Private Sub fgTmp_Click(sender As Object, e As EventArgs) Handles fgTmp.Click

    End Sub
    Private Sub cmdPrice1_Click(sender As Object, e As EventArgs) Handles cmdPrice1.Click
        SetPriceType("1")
    End Sub
    Private Sub cmdPrice2_Click(sender As Object, e As EventArgs) Handles cmdPrice2.Click
        SetPriceType("2")
    End Sub

    Private Sub cmdPrice3_Click(sender As Object, e As EventArgs) Handles cmdPrice3.Click
        SetPriceType("3")
    End Sub

    ''' <summary>
    ''' Replaces the row's unit price with a chosen percentage of it and marks the row "D". A code
    ''' such as "85%" is stripped to 85, so a price of 120 becomes 102. Rows with price 0 or less,
    ''' rows already marked "D", a wrong password and a cancelled pick all leave the row unchanged.
    ''' </summary>
    Private Sub cmdItemDiscount_Click(sender As Object, e As EventArgs) Handles cmdItemDiscount.Click
        On Error GoTo ErrHand
        Dim liRow As Integer, lsKey As String, ldQty As Decimal, ldDisPrice2 As Decimal, liPercent As Integer
        Dim ldPrice As Decimal, ldYuan As Decimal, lsProdNo As String, lsDiscntType As String
        Dim lsMsg As String = "", lsPass As String, lsPriceCap As String, lsCode As String
        lsPass = ""
        If fgTmp.Rows > 1 Then
            liRow = fgTmp.Row
            If liRow < 1 Then GoTo ExitProc

            If mvDiscountPassword <> "" Then
                If frmANumKey.ShowInput(lsPass, "") = False Then GoTo ExitProc
                If lsPass <> mvDiscountPassword Then
                    lsMsg = _T("折扣密碼錯誤", "") & "(DiscountPassword)"
                    frmSure.ShowMsg(lsMsg, "", True)
                    GoTo ExitProc
                End If
            End If
            lsProdNo = fgTmp.Item(liRow, FGTMP_TypeNo)
            lsKey = fgTmp.Item(liRow, FGTMP_ItemName)
            ldQty = Val(fgTmp.Item(liRow, FGTMP_Qty))
            ldPrice = Val(fgTmp.Item(liRow, FGTMP_Price))
            lsDiscntType = fgTmp.Item(liRow, FGTMP_PriceType)
            lsPriceCap = fgTmp.Item(liRow, FGTMP_PriceCap)

            If ldPrice <= 0 Then GoTo ExitProc
            ' Only the first character is checked. Because the row is set to "D" below, discounts
            ' cannot stack.
            If Mid(lsDiscntType, 1, 1) = "D" Then
                lsMsg = _T("本品項已折扣過,請先恢復原價再折扣", "")
                frmSure.ShowMsg(lsMsg, "", True)
                GoTo ExitProc
            End If

            vSQL = "Select Code, Dscp"
            vSQL = vSQL & " From xxCODE"
            vSQL = vSQL & " WHERE CodeType = 'Discount' "

            Dim sChkCodeSortDesc As String
            ' With the registry value "Y" the codes are listed in descending order. Otherwise no
            ' order is given, so the database order applies.
            sChkCodeSortDesc = GetSetting("AP7", "WS", "chkCodeSortDesc", "")

            If sChkCodeSortDesc = "Y" Then
                vSQL = vSQL & " Order By Code Desc "
            End If


            lsCode = ""
            If frmCombo.PickItem(vSQL, lsCode, "", "", "") = False Then GoTo ExitProc
            lsCode = Replace(lsCode, "%", "")
            ' A code Val cannot read gives 0 percent, which sets the price to 0.
            liPercent = Val(lsCode)
            ldDisPrice2 = ldPrice * liPercent / 100
            ' Rounding follows the amount format. With "#,##0": mode "1" drops the fraction, "2"
            ' rounds up, and anything else rounds half up. For example, 45 at 85% is 38.25, giving
            ' 38, 39 and 38. With General Number: "1" floors to tenths (38.2), "R" rounds to a
            ' whole number (38), and anything else rounds half up to tenths (38.3).
            If gAmtFmt = "#,##0" Then

                Select Case mvDiscountRound
                    Case "1"
                        ldDisPrice2 = Int(ldDisPrice2)
                    Case "2"
                        If Int(ldDisPrice2) < ldDisPrice2 Then
                            ldDisPrice2 = Int(ldDisPrice2) + 1
                        End If
                    Case Else
                        ldDisPrice2 = Int(ldDisPrice2 + 0.5)
                End Select
            ElseIf UCase(gAmtFmt) = "GENERAL NUMBER" Then
                Select Case mvDiscountRound
                    Case "1"
                        ldDisPrice2 = Int(ldDisPrice2 * 10) / 10
                    Case "R"
                        ldDisPrice2 = Int(ldDisPrice2 + 0.5)
                    Case Else
                        ldDisPrice2 = Int((ldDisPrice2 + 0.05) * 10) / 10
                End Select
            Else
                ' Any other format goes through Format, and the formatted text is converted back
                ' to Decimal.
                ldDisPrice2 = Format(ldDisPrice2, gAmtFmt)
            End If
            ' Quantity is unchanged, so the amount is the new unit price times the existing
            ' quantity.
            ldYuan = ldDisPrice2 * ldQty
            fgTmp.Item(liRow, FGTMP_Price) = ldDisPrice2
            fgTmp.Item(liRow, FGTMP_PriceType) = "D"
            ' The percentage goes onto the price caption, e.g. "Large" becomes "Large85%".
            fgTmp.Item(liRow, FGTMP_PriceCap) = lsPriceCap & lsCode & "%"
            fgTmp.Item(liRow, FGTMP_Amt) = ldYuan

            CalcTotal()
        End If
ExitProc:
        On Error Resume Next
        fgTmp.Focus()
        Exit Sub
ErrHand:
        ErrorProc("cmdItemDiscount_Click")
        Resume Next
    End Sub

    Private Sub cmdItemNote_Click(sender As Object, e As EventArgs)
        Exit Sub
    End Sub

    Private Sub lblTitle_Click(sender As Object, e As EventArgs) Handles lblTitle.Click
        On Error GoTo ErrHand
        Dim lsPass As String = ""
        Dim lsQty As String = ""
        Dim lsCode As String
        lsCode = ""
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("lblTitle_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' initForm runs after InitializeComponent, so the controls already exist when it runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        initForm()
        ' Add any initialization after the InitializeComponent() call.
    End Sub


    Private Sub lblMode_Click(sender As Object, e As EventArgs)

        On Error GoTo ErrHand
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("lblMode_Click")
        Resume Next
    End Sub
    Private Sub lblUserID_Click(sender As Object, e As EventArgs)
        On Error GoTo ErrHand
        ' The group check ignores case, and only ADMIN opens the log file.
        Select Case UCase(gGrpID)
            Case "ADMIN"
                OpenTxtFile(gLOGFile)
        End Select
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("lblUserID_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Has four outcomes. In the msMode5G "Y" mode, the row takes the entered repair note (empty if
    ''' cancelled), and both Price and Amt become 0. A quantity under 1 is refused. A row with Amt 0
    ''' and a DelMark is restored: the mark and the whole note are cleared and Amt becomes Qty ×
    ''' Price. Any other row becomes free.
    ''' </summary>
    Private Sub cmdFree_Click(sender As Object, e As EventArgs) Handles cmdFree.Click
        On Error GoTo ErrHand
        Dim liRow As Integer
        Dim ldQty As Decimal, ldPrice As Decimal, ldYuan As Decimal
        Dim lsDiscntType As String
        Dim lsMsg As String
        Dim lsCode As Object
        Dim lsName As String, lsNameC As Object
        liRow = fgTmp.Row
        If liRow < 1 Then Exit Sub

        ldQty = ValFS(fgTmp.Item(liRow, FGTMP_Qty))
        ldPrice = ValFS(fgTmp.Item(liRow, FGTMP_Price))
        ldYuan = ValFS(fgTmp.Item(liRow, FGTMP_Amt))
        lsDiscntType = fgTmp.Item(liRow, FGTMP_PriceType)
        lsName = fgTmp.Item(liRow, FGTMP_PriceCap)
        If msMode5G = "Y" Then

            Dim vReason As String = ""

            If frmANumKey.ShowInput2(vReason, "請輸入維修備註", "") = True Then
                vReason = TrimFS(vReason)
            End If


            fgTmp.Item(liRow, FGTMP_ItemNote) = vReason
            fgTmp.Item(liRow, FGTMP_Price) = 0

            fgTmp.Item(liRow, FGTMP_Amt) = 0
        ElseIf ldQty < 1 Then
            lsMsg = _T("數量小於1,無法設定招待", "")
            frmMsg.ShowMsg(lsMsg, "", False)
        ElseIf ldYuan = 0 And fgTmp.Item(liRow, FGTMP_DelMark) <> "" Then
            fgTmp.Item(liRow, FGTMP_DelMark) = ""
            fgTmp.Item(liRow, FGTMP_ItemNote) = ""
            ldYuan = ldQty * ldPrice
            fgTmp.Item(liRow, FGTMP_Amt) = ldYuan
        Else
            ldPrice = 0

            vSQL = "SELECT Code, Dscp "
            vSQL = vSQL & " From xxCODE "
            vSQL = vSQL & " Where ( CodeType = 'FREETYPE' or CodeType = 'FreeTypeCode' ) "
            vSQL = vSQL & " ORDER BY CODE "

            Dim rs As FitsRS
            rs = FitsDB.goFC.Execute(vSQL, 0)
            ' With no code rows in the table, two fixed choices are offered, F and T. Their
            ' descriptions come from FreeTypeCode, with built-in defaults.
            If rs.EOF Then
                frmCombo.fgCode.Rows = 1
                frmCombo.fgCode.Item(0, 1) = _T("說明", "")

                If GetCodeDscp("FreeTypeCode", "F", lsNameC, "", Nothing) = False Then
                    lsNameC = _T("公關", "")
                End If

                frmCombo.fgCode.AddItem("F" & vbTab & lsNameC)

                If GetCodeDscp("FreeTypeCode", "T", lsNameC, "", Nothing) = False Then
                    lsNameC = _T("試吃", "")
                End If

                frmCombo.fgCode.AddItem("T" & vbTab & lsNameC)
                ' Cancelling either picker returns before CalcTotal, so the row is unchanged.
                If frmCombo.SelectItem(lsCode, lsNameC, "", "") = False Then Exit Sub
            ElseIf frmCombo.PickRST(rs, lsCode, lsNameC, _T("代碼", ""), _T("說明", "")) = False Then
                Exit Sub
            End If


            ' The description is appended after a dot, and a restore later clears the whole note.
            If lsNameC <> "" Then
                fgTmp.Item(liRow, FGTMP_ItemNote) = fgTmp.Item(liRow, FGTMP_ItemNote) & "." & lsNameC
            End If
            fgTmp.Item(liRow, FGTMP_Amt) = 0  '0600310
            ' The chosen code is stored as the mark that the restore branch checks.
            fgTmp.Item(liRow, FGTMP_DelMark) = lsCode
        End If
        CalcTotal()

        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdFree_Click")
        Resume Next
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        On Error GoTo ErrHand
        Dim liRow As Integer
        Dim lsTypeNo As String = ""
        Dim lsTypeName As String = ""
        ' Set before Close so ShowDialog returns and ShowForm reports true.
        mbOK = True
        For liRow = 1 To fgTmp.Rows - 1
        Next
        Close()

        On Error Resume Next
        Exit Sub

ErrHand:
        ErrorProc("cmdOK_Click")
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns True only if cmdOK ran before the dialog closed. The reset at the start keeps an
    ''' earlier OK from carrying into this call.
    ''' </summary>
    Public Function ShowForm() As Boolean
        mbOK = False
        ' The form is reused: the 小計 is recounted from the lines the caller left (none after 確認).
        CalcTotal()
        ShowDialog()

        Return mbOK
    End Function


    ''' <summary>
    ''' Adds one to the row's quantity and reprices it. For example, 2 at 38 becomes 3 and 114. An
    ''' empty quantity reads as 0 and becomes 1. It uses the same S2/SX/A1 restriction as
    ''' cmdQty_Click.
    ''' </summary>
    Private Sub cmdQtyAdd_Click(sender As Object, e As EventArgs) Handles cmdQtyAdd.Click
        On Error GoTo ErrHand
        Dim ldYuan As Decimal, ldPrice As Decimal, ldQty As Decimal, liRow As Integer, lsQty As String
        Dim lsMsg$
        If fgTmp.Row < 1 Then Exit Sub

        liRow = fgTmp.Row


        If bmBK3.gvCustApp = "IXLATO" Then
            Select Case fgTmp.Item(liRow, FGTMP_ItemType)
                Case "S2", "SX", "A1"
                    lsMsg = "本項目為附餐項目, 請調整S1項"
                    frmMsg.ShowMsg(lsMsg, "", False)
                    Exit Sub
            End Select
        End If
        lsQty = fgTmp.Item(liRow, FGTMP_Qty)
        ldQty = Val(lsQty)
        ldPrice = fgTmp.Item(liRow, FGTMP_Price)
        ldQty = ldQty + 1
        fgTmp.Item(liRow, FGTMP_Qty) = ldQty
        ldYuan = ldQty * ldPrice
        fgTmp.Item(liRow, FGTMP_Amt) = ldYuan
        AdjustS2Qty(ldQty)
        CalcTotal()

        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorProc("cmdQtyAdd_Click")
        Resume Next
    End Sub

End Class
