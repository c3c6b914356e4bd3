Public Class fmQuery
    ''' <summary>
    ''' Table name put after FROM in the count query. SetQuery sets it before the dialog opens, so
    ''' cmdOK_Click always counts against the caller's table.
    ''' </summary>
    Dim mvQueryTable As String  '查詢的Table
    ''' <summary>
    ''' SetQuery sets this to 2000 on every call. A count of 2000 is accepted without asking, and
    ''' 2001 or more needs confirmation.
    ''' </summary>
    Dim mvCheckMax As Integer '> 此筆數時, 要先確認才可以查詢
    ''' <summary>
    ''' Holds the finished WHERE clause, starting with " Where  1 = 1 ". It is written only once
    ''' every check in cmdOK_Click has passed.
    ''' </summary>
    Dim mvSQLWhere As String
    Dim mvRecCount As Integer

    ''' <summary>
    ''' Shows this form modally and reports through ByRef arguments. It returns True and fills
    ''' pvWhere and pvRecCount only when cmdOK_Click has set a non-zero Tag. Cancel or closing the
    ''' window leaves Tag at 0, so it returns False and the arguments keep their old values.
    ''' </summary>
    Public Function SetQuery(ByVal pvQueryTable As String, ByRef pvWhere As String, ByRef pvRecCount As Integer)
        ' The handler calls ErrorProc and resumes at the next statement. A failure before or
        ' inside ShowDialog leaves Tag at 0, so the function still exits with False.
        On Error GoTo L0
        SetQuery = False
        ' Tag must be 0 before the dialog opens because only cmdOK_Click sets it. A value left
        ' from an earlier use of the form would otherwise be read as acceptance.
        Me.Tag = 0
        mvQueryTable = pvQueryTable
        mvCheckMax = 2000
        ' Blocks until cmdOK_Click or cmdCancel_Click calls Close.
        Me.ShowDialog()
        If Me.Tag = 0 Then Exit Function
        pvWhere = mvSQLWhere : pvRecCount = mvRecCount
        SetQuery = True
        Exit Function
L0:
        ErrorProc("SetQuery")
        Resume Next
    End Function

    ''' <summary>
    ''' Called from the constructor. It disables C1SizerLight1 and shows a wait cursor while
    ''' initCaption runs on this form. If an error occurs, Resume Next still reaches the lines that
    ''' restore the cursor and re-enable the sizer.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo L1
        C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()
        Dim ToolTip1 As New System.Windows.Forms.ToolTip()
        initCaption(Me, False)

        Me.Cursor = Cursors.Default
        DoEvents()
        C1SizerLight1.Enabled = True
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("initForm")
        Resume Next
    End Sub

    ''' <summary>
    ''' Formats the current time as HH:mm:ss into a local variable on each tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Showtime As String
        Showtime = Format(Now, "HH:mm:ss")
    End Sub

    Private Sub cmdViewLog_Click(sender As System.Object, e As System.EventArgs)
        On Error GoTo L1
        Dim vServerName As String
        vServerName = Application.StartupPath
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdViewLog_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds the executable's path from StartupPath plus the executing assembly's file name. It
    ''' then reads that file's creation time through FileInfo.
    ''' </summary>
    Private Sub lblProgID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo L1
        Dim vPath As String
        Dim vProgPathStr As String
        Dim ProgInfoStr As Object
        vPath = Application.StartupPath
        vProgPathStr = System.Reflection.Assembly.GetExecutingAssembly().Location
        Dim vProgName = System.IO.Path.GetFileName(vProgPathStr)
        Dim info As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(vPath & "\" & vProgName)
        ProgInfoStr = info.CreationTime
        Dim ToolTip1 As New System.Windows.Forms.ToolTip()
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("lblProgID_Click")
        Resume Next
    End Sub

    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cmdViewLog_Click_1(sender As System.Object, e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first because initForm uses C1SizerLight1 and the form's
    ''' controls.
    ''' </summary>
    Sub New()
        InitializeComponent()
        initForm()
    End Sub

    ''' <summary>
    ''' Adds one condition for each non-blank field, counts the matching rows in mvQueryTable, and
    ''' asks for confirmation above mvCheckMax. Only then does it hand the clause back to SetQuery.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Unlike the other handlers, an error here reports and exits. Tag stays 0 and the dialog
        ' stays open.
        On Error GoTo L0
        Dim vWhere As String
        Dim vField As String

        ' "1 = 1" lets every later condition begin with And, whichever fields are filled. With
        ' every field blank, the clause matches all rows.
        vWhere = " Where  1 = 1 "
        If Trim(txtUserID.Text) <> "" Then
            vWhere = vWhere & " And UserID = " & QuotStr(txtUserID.Text, False)
        End If

        ' The checkbox filters apply only when the box is both visible and checked.
        If (chkNoOrderTypeMD.Visible And chkNoOrderTypeMD.Checked) Then
            vWhere += " and OrderType <> 'MD' "
        End If

        If (chkNoVoidOrder.Visible And chkNoVoidOrder.Checked) Then
            vWhere += " and status <> '已作廢' "
        End If

        If Trim(txtItemName.Text) <> "" Then
            ' Each comma-separated name becomes a quoted list item. For example, A,B'C becomes
            ' 'A','B''C'. Spaces after a comma are kept inside the item, so "A, B" gives 'A',' B'.
            vField = Trim(txtItemName.Text) : vField = "'" & Replace(Replace(vField, "'", "''"), ",", "','") & "'"
            ' Matches an order if at least one of its po_i lines has an itemname in the list.
            vWhere = vWhere & " and orderno in ( select distinct orderno from po_i where itemname in (" & vField
            vWhere = vWhere & "))"
        End If

        If Trim(txtTEL.Text) <> "" Then
            ' The phone text matches as a substring of either Tel1 or Tel2. The parentheses keep
            ' the Or from combining with the earlier And conditions.
            vWhere = vWhere & " And ( Tel1 like " & QuotStr("%" & txtTEL.Text & "%", False)
            vWhere = vWhere & " Or Tel2 like " & QuotStr("%" & txtTEL.Text & "%", False) & " )"
        End If

        If Trim(txtStatus.Text) <> "" Then
            vWhere = vWhere & " And Status = " & QuotStr(txtStatus.Text, False)
        End If

        If Trim(txtOrderType.Text) <> "" Then
            vWhere = vWhere & " And ordertype = " & QuotStr(txtOrderType.Text, False)
        End If

        If Trim(txtSourceID.Text) <> "" Then
            vWhere = vWhere & " And SourceID = " & QuotStr(txtSourceID.Text, False)
        End If
        If Trim(txtAreaCode.Text) <> "" Then
            vWhere = vWhere & " And AreaCode = " & QuotStr(txtAreaCode.Text, False)
        End If
        If Trim(txtOrderDateB.Text) <> "" Then
            vWhere = vWhere & " And OrderDate >= " & QuotStr(txtOrderDateB.Text, False)
        End If
        If Trim(txtOrderDateE.Text) <> "" Then
            ' Appending " 23:59:59" to the end date makes the upper bound cover the whole end day.
            ' A day D becomes the bound "D 23:59:59".
            vWhere = vWhere & " And OrderDate <= " & QuotStr(txtOrderDateE.Text & " 23:59:59", False)
        End If
        If Trim(txtShipDateB.Text) <> "" Then
            vWhere = vWhere & " And ShipDate >= " & QuotStr(txtShipDateB.Text, False)
        End If
        If Trim(txtShipDateE.Text) <> "" Then
            vWhere = vWhere & " And ShipDate <= " & QuotStr(txtShipDateE.Text & " 23:59:59", False)
        End If

        If Trim(txtOrderNoB.Text) <> "" Then
            ' The order number range is inclusive, and either end may be left blank for an open
            ' range. The same holds for VipNo below.
            vWhere = vWhere & " And OrderNo >= " & QuotStr(txtOrderNoB.Text, False)
        End If
        If Trim(txtOrderNoE.Text) <> "" Then
            vWhere = vWhere & " And OrderNo <= " & QuotStr(txtOrderNoE.Text, False)
        End If

        If Trim(txtVIPNoB.Text) <> "" Then
            vWhere = vWhere & " And VipNo >= " & QuotStr(txtVIPNoB.Text, False)
        End If
        If Trim(txtVIPNoE.Text) <> "" Then
            vWhere = vWhere & " And VipNo <= " & QuotStr(txtVIPNoE.Text, False)
        End If
        If Trim(txtCustName.Text) <> "" Then
            ' Builds the Like pattern by hand, doubling single quotes and wrapping the text in %
            ' for a substring match.
            vWhere = vWhere & " And CustName Like '%" & Replace(txtCustName.Text, "'", "''") & "%' "
        End If

        If Trim(txtShipCustName.Text) <> "" Then
            vWhere = vWhere & " And ShipCustName Like '%" & Replace(txtShipCustName.Text, "'", "''") & "%' "
        End If

        If Trim(txtUBNo.Text) <> "" Then
            vWhere = vWhere & " And UBNo = " & QuotStr(txtUBNo.Text, False)
        End If
        If Trim(txtINVType.Text) <> "" Then
            vWhere = vWhere & " And INVType = " & QuotStr(txtINVType.Text, False)
        End If

        If Trim(txtShipTime.Text) <> "" Then
            ' When a begin ship date is given, the time is paired with that exact date. Otherwise
            ' it filters on ShipTime alone. This test uses the untrimmed text, so a date of only
            ' spaces still takes the paired branch.
            If txtShipDateB.Text <> "" Then
                vWhere = vWhere & " And ( ShipDate = " & QuotStr(txtShipDateB.Text, False)
                vWhere = vWhere & "       And ShipTime = " & QuotStr(txtShipTime.Text, False) & " ) "
            Else
                vWhere = vWhere & " And ShipTime = " & QuotStr(txtShipTime.Text, False)
            End If
        End If
        ' Works the same way for the end pair. If both times are filled with their dates, both
        ' bracketed conditions must hold together.
        If Trim(txtShipTimeE.Text) <> "" Then
            If txtShipDateE.Text <> "" Then
                vWhere = vWhere & " And ( ShipDate = " & QuotStr(txtShipDateE.Text, False)
                vWhere = vWhere & "       And ShipTime = " & QuotStr(txtShipTimeE.Text, False) & " ) "
            Else
                vWhere = vWhere & " And  ShipTime = " & QuotStr(txtShipTimeE.Text, False)
            End If
        End If
        If Trim(txtPayType.Text) <> "" Then
            vWhere = vWhere & " And PayType = " & QuotStr(txtPayType.Text, False)
        End If
        If Trim(txtShipTerm.Text) <> "" Then
            vWhere = vWhere & " And ShipTerm = " & QuotStr(txtShipTerm.Text, False)
        End If
        If chkUpdOrder.Checked Then
            vWhere += " And  UpdDate is not null "
        End If

        ' The count uses the same WHERE clause that is returned to the caller.
        vSQL = "Select count(*) as countrec "
        vSQL = vSQL & "From " & mvQueryTable
        vSQL = vSQL & vWhere

        Dim r As FitsRS
        r = goFC.Execute(vSQL, 0)
        ' Appending "" turns a null field into a string before ValFS converts it, and the result
        ' is then converted to Int32.
        mvRecCount = Convert.ToInt32(ValFS(r("countrec") & ""))
        ' With no rows, a message is shown and the dialog stays open with Tag unchanged.
        If mvRecCount < 1 Then
            frmMsg.ShowMsg(_T("找不到資料", ""), "", False)
            Exit Sub
        ElseIf mvRecCount > mvCheckMax Then
            Dim vMsg As String
            vMsg = _T("資料筆數大於", "") & mvCheckMax & vbCrLf & _T("是否要瀏覽?", "")
            ' Declining keeps the dialog open so the user can narrow the criteria.
            If Not frmSure.ShowMsg(vMsg, "", True) Then Exit Sub
        End If

        ' Stored only after the count checks pass, so SetQuery never receives a rejected clause.
        mvSQLWhere = vWhere
        ' A non-zero Tag tells SetQuery the user confirmed. mvRecCount is at least 1 here, so Tag
        ' is never 0 on this path. Close ends ShowDialog.
        Me.Tag = mvRecCount
        Me.Close()
        Exit Sub
L0:
        ErrorProc("cmdOK_Click")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Closes without setting Tag, so SetQuery returns False.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Passes this form to ClearForm.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        On Error GoTo L1
        Dim vTmp As String = "" : Dim vForm As String = ""

        ClearForm(Me)
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("fmQuery_cmdClear_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Opens the date picker on double-click. If PickDate returns False, the text is left
    ''' unchanged.
    ''' </summary>
    Private Sub txtOrderDateB_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOrderDateB.DoubleClick
        On Error GoTo L1
        Dim vTmp As String = "" : Dim vForm As String = ""
        If Not frmDate.PickDate("", "") Then Exit Sub
        txtOrderDateB.Text = frmDate.DatePicked
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("txtOrderDateB_DoubleClick")
        Resume Next
    End Sub

    Private Sub txtOrderDateB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOrderDateB.TextChanged

    End Sub

    ''' <summary>
    ''' Same picker flow for the end order date, which cmdOK_Click extends to 23:59:59.
    ''' </summary>
    Private Sub txtOrderDateE_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOrderDateE.DoubleClick
        On Error GoTo L1
        Dim vTmp As String = "" : Dim vForm As String = ""
        If Not frmDate.PickDate("", "") Then Exit Sub
        txtOrderDateE.Text = frmDate.DatePicked
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("txtOrderDateE_DoubleClick")
        Resume Next
    End Sub

    Private Sub txtOrderDateE_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOrderDateE.TextChanged

    End Sub

    ''' <summary>
    ''' Fills the begin ship date, which also decides how txtShipTime is applied in cmdOK_Click.
    ''' </summary>
    Private Sub txtShipDateB_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtShipDateB.DoubleClick
        On Error GoTo L1
        Dim vTmp As String = "" : Dim vForm As String = ""
        If Not frmDate.PickDate("", "") Then Exit Sub
        txtShipDateB.Text = frmDate.DatePicked

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("txtShipDateB_DoubleClick")
        Resume Next
    End Sub

    ''' <summary>
    ''' Fills the end ship date, which also decides how txtShipTimeE is applied in cmdOK_Click.
    ''' </summary>
    Private Sub txtShipDateE_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtShipDateE.DoubleClick
        On Error GoTo L1
        Dim vTmp As String = "" : Dim vForm As String = ""
        If Not frmDate.PickDate("", "") Then Exit Sub
        txtShipDateE.Text = frmDate.DatePicked

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("txtShipDateE_DoubleClick")
        Resume Next
    End Sub
End Class
