' Builds the item-selection form's layout and rules. initForm hides the title bar, sizes the type,
' function, item and note panels from row counts read from the database and from parameters, and
' fills those panels with buttons. It then sets up the order grid's columns and captions, and
' finally applies group permissions to the discount buttons. SetTypeRow and SetNoteRow only supply
' numbers to initForm. Each routine reports errors through bmBase.ErrorProc and exits, so a
' failure leaves whatever values were already set.
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid

Partial Public Class fmSelectItem
    Inherits System.Windows.Forms.Form

#Region "Private 函數"
    ''' <summary>
    ''' Reads XXCODE rows for the current group plus the 'ALL' rows. Dscp v/V enables and x/X
    ''' disables the button whose function matches Code. Rows are applied in the order returned, so
    ''' if the group and ALL rows both cover one function, the later row decides it. If no rows are
    ''' found, the buttons keep their current state.
    ''' </summary>
    Private Sub ChkGrpRightCode()
        '------------------------------------------
        '檢查群組對某程式功能的權限
        '改變 Button的可用屬性 (Enabled)
        '------------------------------------------
        Dim ll_UseFunc As Boolean       '使用權
        Dim ls_Tmp As Object            '暫存變數
        Dim lc_TmpField As Object       '暫存變數
        Dim lrs_Tmp As FitsRS           'RecordSet
        On Error GoTo ErrorHandler

        vSQL = "Select * From XXCODE Where CodeType = " & bmBase.QuotStr(gGrpID, False)
        vSQL = vSQL & " Or CodeType = 'ALL' "

        lrs_Tmp = goFC.Execute(vSQL, 0)

        If (lrs_Tmp.EOF) Then
            '都沒有設定!
        Else
            While Not lrs_Tmp.EOF
                lc_TmpField = CStr(lrs_Tmp("Code")) & ""
                ls_Tmp = CStr(lrs_Tmp("Dscp")) & ""
                Select Case ls_Tmp
                    Case "v", "V"
                        ll_UseFunc = True
                    Case "x", "X"
                        ll_UseFunc = False
                    Case Else
                        ' Any other Dscp value skips straight to MoveNext, so that row changes
                        ' nothing.
                        GoTo linknext
                End Select
                ' Code is compared with the text _T returns for each function name, so a Code that
                ' matches none leaves every button untouched.
                Select Case lc_TmpField
                    Case _T("單項折扣", "")
                        Me.cmdItemDiscount.Enabled = ll_UseFunc
                    Case _T("單項折價", "")
                        Me.cmdItemDO.Enabled = ll_UseFunc
                    Case _T("總額折價", "")
                        Me.cmdTotalDO.Enabled = ll_UseFunc
                End Select
linknext:
                lrs_Tmp.MoveNext()
            End While
        End If
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        bmBase.ErrorProc(gPOSID & "_fmSelectitem_ChkGrpRightCode")
        GoTo ExitHandler
        Resume Next
    End Sub
    ''' <summary>
    ''' Counts the menu types that can be shown and turns the count into rows of type buttons: more
    ''' than 30 gives 6 rows, 25–30 gives 5, 19–24 gives 4, and anything lower gives 3. For example,
    ''' 20 types gives 4 rows. If the query returns no row, or an error occurs before the count is
    ''' read, the default of 5 is kept.
    ''' </summary>
    Private Function SetTypeRow() As Integer
        Dim lrs_Tmp As FitsRS
        Dim lInt_Tmp As Integer
        Dim ls_SQL As String
        Dim ls_MenuID As String
        On Error GoTo ErrorHandler

        SetTypeRow = 5

        ls_SQL = ""
        ls_SQL = "Select Count(*) as TypeCount"
        ls_SQL = ls_SQL & " From MenuType"

        ls_MenuID = ""
        If Not goFC.GetParamValue("MenuID", ls_MenuID) Then
            ls_MenuID = ""
        Else
            ' The MenuID is trimmed and upper-cased before it goes into the LIKE pattern, so " a1
            ' " becomes %A1%.
            ls_MenuID = UCase(Trim(ls_MenuID))
        End If

        ls_SQL = "SELECT Count(TypeName) as CountType" &
                 " FROM MENUTYPE" &
                 " WHERE TypeNo < 900 "
        ls_SQL = ls_SQL & " and remark <> 'X' "
        If ls_MenuID <> "" Then '有設定 MenuID
            ' When a MenuID is set, only types whose remark is empty or contains that MenuID are
            ' counted.
            ls_SQL = ls_SQL & " and ( remark = '' or remark like " & QuotStr("%" & ls_MenuID & "%", False)
            ls_SQL = ls_SQL & " ) "

        End If

        lrs_Tmp = goFC.Execute(ls_SQL, 0)

        If lrs_Tmp.EOF Then
            '有錯誤發生!
        Else
            lInt_Tmp = CInt(lrs_Tmp("CountType"))
            If lInt_Tmp > 30 Then
                SetTypeRow = 6
            ElseIf lInt_Tmp > 24 Then
                SetTypeRow = 5
            ElseIf lInt_Tmp > 18 Then
                SetTypeRow = 4
            Else
                SetTypeRow = 3
            End If
        End If
ExitHandler:
        On Error Resume Next
        Exit Function
ErrorHandler:
        bmBase.ErrorProc("SetTypeRow")
        GoTo ExitHandler
        Resume Next
    End Function
    ''' <summary>
    ''' Returns the MenuNoteRow parameter as a number of note-button rows. A missing or blank
    ''' parameter gives 0. Val reads only the leading number, so "abc" also gives 0, and CInt rounds
    ''' "2.6" to 3.
    ''' </summary>
    Private Function SetNoteRow() As Integer
        Dim ls_Tmp As String        '暫存變數
        Dim li_Tmp As Double        '暫存變數
        On Error GoTo ErrorHandler

        ls_Tmp = ""
        SetNoteRow = 0
        If Not bmADODB.GetParamValue("MenuNoteRow", ls_Tmp, Nothing) Then
            ls_Tmp = ""
        Else
            ls_Tmp = Trim(ls_Tmp)
        End If
        If ls_Tmp = "" Then
            Exit Function
        End If
        li_Tmp = Val(ls_Tmp)
        SetNoteRow = CInt(li_Tmp)

ExitHandler:
        On Error Resume Next
        Exit Function
ErrorHandler:
        bmBase.ErrorProc("SetNoteRow")
        GoTo ExitHandler
        Resume Next
    End Function
#End Region
    Private Sub initForm()
        Dim liTypeRow As Integer
        Dim liNoteRow As Integer        '顯示多少行備註
        On Error GoTo ErrorHandler
        Me.Cursor = Cursors.WaitCursor
        bmBase.DoEvents()

        ' The sizer is turned off while the panels are placed by hand and turned back on once the
        ' grid is ready.
        C1SizerLight1.Enabled = False
        Me.Text = ""
        Me.ControlBox = False
        Me.Top = 0

        pnlMenu.Top = 3
        pnlMenu.Left = 3
        Call initCaption(Me, False)          '初使化表頭
        Call initParamReg()

        liTypeRow = SetTypeRow()
        liNoteRow = SetNoteRow()
        ' Each note row is 40 pixels high, so 0 rows gives the note panel no height.
        pnlMenuNote.Height = (liNoteRow * 40) '設定備註畫面

        ' With no note rows, fewer type rows get taller rows: 3 rows × 55 = 165, 4 × 50 = 200, 5 ×
        ' 45 = 225. When notes are shown, every row is 45.
        If liNoteRow < 1 Then '沒有行數，要自己評估
            If liTypeRow < 4 Then
                pnlMenuType.Height = liTypeRow * 55
            ElseIf liTypeRow < 5 Then
                pnlMenuType.Height = liTypeRow * 50
            Else
                pnlMenuType.Height = liTypeRow * 45
            End If
        Else
            pnlMenuType.Height = liTypeRow * 45
        End If

        pnlFunc.Top = pnlMenuType.Height
        pnlMenuItem.Top = pnlFunc.Top + pnlFunc.Height
        ' The item panel takes what is left of a fixed 670, after the type and note panels and a
        ' 110 margin. For example, 4 type rows and no notes give 670 - 200 - 0 - 110 = 360.
        pnlMenuItem.Height = 670 - pnlMenuType.Height - pnlMenuNote.Height - 110
        '... 設定品項畫面位置
        pnlMenuNote.Top = pnlMenuItem.Top + pnlMenuItem.Height
        '... 設定備註畫面位置

        Call AddButtonToPanel(pnlMenuType, liTypeRow, 6, mTypeButtonList)
        '建立類別按鈕

        Call AddButtonToPanel(pnlMenuItem, 5, 6, mItemButtonList)
        '建立項目按鈕

        Call AddButtonToPanel(pnlMenuNote, liNoteRow, 8, mNoteButtonList)
        '建立備註按鈕

        Call DispMENUTYPE("")                 '顯示所有類別
        ' The grid has 24 columns and only its header row. Five columns get captions; the hidden
        ' ones keep price, type and record data for later use.
        With fgTmp
            .Cols = 24
            .Rows = 1

            .FontSize = 13

            .Item(0, FGTMP_ItemName) = _T("品名", "")
            .Item(0, FGTMP_PriceCap) = _T("價別", "")
            .Item(0, FGTMP_Qty) = _T("數", "")
            .Item(0, FGTMP_Amt) = _T("金額", "")
            .Item(0, FGTMP_ItemNote) = _T("口味", "")
            .ColHidden(FGTMP_TypeNo) = True
            .ColHidden(FGTMP_Price) = True
            .ColHidden(FGTMP_PriceType) = True
            .ColHidden(FGTMP_ItemType) = True
            .ColHidden(FGTMP_KPType) = True

            .ColHidden(FGTMP_DelMark) = True
            .ColHidden(FGTMP_MenuRemark) = True
            .ColHidden(FGTMP_AvailQty) = True
            .ColHidden(FGTMP_ItemCode) = True
            .ColHidden(FGTMP_CtrlFlag) = True
            .ColHidden(FGTMP_Price1) = True
            .ColHidden(FGTMP_Price2) = True
            .ColHidden(FGTMP_Price3) = True
            .ColHidden(FGTMP_Price1Cap) = True
            .ColHidden(FGTMP_Price2Cap) = True
            .ColHidden(FGTMP_Price3Cap) = True
            .ColHidden(FGTMP_ServType) = True
            '此欄是存該行資料在資料庫內行內容
            .ColHidden(FGTMP_RNo) = True
            .ColWidth(FGTMP_ListNo) = 24
            .ColWidth(FGTMP_ItemName) = 180
            .ColWidth(FGTMP_PriceCap) = 43
            .ColWidth(FGTMP_Qty) = 30
            .ColWidth(FGTMP_Amt) = 60
            .ColWidth(FGTMP_ItemNote) = 60

        End With
        C1SizerLight1.Enabled = True
        Me.KeyPreview = True
        msCHECKID = ""
        If Mid(msCHECKID, 1, 1) = "0" Then
            msCHECKID = "P" & RightFS(gPOSID, 1)
        End If

        ' msMode5G is checked after gvProdAPP, so when it is "Y" its caption replaces either
        ' earlier one.
        If gvProdAPP = "Y" Then
            Me.cmdFree.Text = _T("公關", "") & vbCrLf & _T("試吃", "")
        Else
            Me.cmdFree.Text = _T("招待", "")
        End If
        If msMode5G = "Y" Then
            Me.cmdFree.Text = _T("維修", "")
        End If
        ' Permissions are applied after the buttons and grid are set up, so the group's settings
        ' are the last to change the discount buttons' Enabled state.
        ChkGrpRightCode()
        ClearWorkData()
        Me.Cursor = Cursors.Default
        bmBase.DoEvents()
ExitHandler:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        bmBase.ErrorProc("initForm")
        GoTo ExitHandler
        Resume Next
    End Sub
End Class
