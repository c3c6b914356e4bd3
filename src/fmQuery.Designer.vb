<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmQuery
    Inherits System.Windows.Forms.Form

    'Form 覆寫搭配 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlQuery = New System.Windows.Forms.Panel()
        Me.chkNoOrderTypeMD = New System.Windows.Forms.CheckBox()
        Me.chkNoVoidOrder = New System.Windows.Forms.CheckBox()
        Me.chkUpdOrder = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdSelectItem = New System.Windows.Forms.Button()
        Me.txtItemName = New System.Windows.Forms.TextBox()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.lbl22 = New System.Windows.Forms.Label()
        Me.txtShipCustName = New System.Windows.Forms.TextBox()
        Me.lbl21 = New System.Windows.Forms.Label()
        Me.txtShipTermDscp = New System.Windows.Forms.TextBox()
        Me.txtShipTerm = New System.Windows.Forms.TextBox()
        Me.lbl20 = New System.Windows.Forms.Label()
        Me.txtINVTypeDscp = New System.Windows.Forms.TextBox()
        Me.txtINVType = New System.Windows.Forms.TextBox()
        Me.lbl19 = New System.Windows.Forms.Label()
        Me.txtTEL = New System.Windows.Forms.TextBox()
        Me.lbl18 = New System.Windows.Forms.Label()
        Me.txtUBNo = New System.Windows.Forms.TextBox()
        Me.lbl17 = New System.Windows.Forms.Label()
        Me.txtVIPNoE = New System.Windows.Forms.TextBox()
        Me.lbl16 = New System.Windows.Forms.Label()
        Me.txtVIPNoB = New System.Windows.Forms.TextBox()
        Me.lbl15 = New System.Windows.Forms.Label()
        Me.cmdCustTitle = New System.Windows.Forms.Button()
        Me.txtCustName = New System.Windows.Forms.TextBox()
        Me.lbl14 = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lbl13 = New System.Windows.Forms.Label()
        Me.txtShipTimeE = New System.Windows.Forms.TextBox()
        Me.lbl12 = New System.Windows.Forms.Label()
        Me.txtShipTime = New System.Windows.Forms.TextBox()
        Me.lbl11 = New System.Windows.Forms.Label()
        Me.txtShipDateE = New System.Windows.Forms.TextBox()
        Me.lbl10 = New System.Windows.Forms.Label()
        Me.txtShipDateB = New System.Windows.Forms.TextBox()
        Me.lbl09 = New System.Windows.Forms.Label()
        Me.txtOrderDateE = New System.Windows.Forms.TextBox()
        Me.lbl08 = New System.Windows.Forms.Label()
        Me.txtOrderDateB = New System.Windows.Forms.TextBox()
        Me.lbl07 = New System.Windows.Forms.Label()
        Me.txtOrderNoE = New System.Windows.Forms.TextBox()
        Me.lbl06 = New System.Windows.Forms.Label()
        Me.txtOrderNoB = New System.Windows.Forms.TextBox()
        Me.lbl05 = New System.Windows.Forms.Label()
        Me.txtPayTypeDscp = New System.Windows.Forms.TextBox()
        Me.txtPayType = New System.Windows.Forms.TextBox()
        Me.lbl04 = New System.Windows.Forms.Label()
        Me.txtOrderType = New System.Windows.Forms.TextBox()
        Me.lbl03 = New System.Windows.Forms.Label()
        Me.txtAreaCodeDscp = New System.Windows.Forms.TextBox()
        Me.txtAreaCode = New System.Windows.Forms.TextBox()
        Me.lbl02 = New System.Windows.Forms.Label()
        Me.txtSource = New System.Windows.Forms.TextBox()
        Me.txtSourceID = New System.Windows.Forms.TextBox()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlQuery.SuspendLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.AutoScroll = True
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 509)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(492, 43)
        Me.pnlBottom.TabIndex = 1
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 14.75!)
        Me.lblMsg.ForeColor = System.Drawing.Color.Blue
        Me.lblMsg.Location = New System.Drawing.Point(3, 3)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(483, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.Text = "訊息列"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.AutoScroll = True
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.pnlQuery)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(492, 552)
        Me.pnlMain.TabIndex = 3
        '
        'pnlQuery
        '
        Me.pnlQuery.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlQuery.Controls.Add(Me.chkNoOrderTypeMD)
        Me.pnlQuery.Controls.Add(Me.chkNoVoidOrder)
        Me.pnlQuery.Controls.Add(Me.chkUpdOrder)
        Me.pnlQuery.Controls.Add(Me.cmdCancel)
        Me.pnlQuery.Controls.Add(Me.cmdOK)
        Me.pnlQuery.Controls.Add(Me.cmdClear)
        Me.pnlQuery.Controls.Add(Me.cmdSelectItem)
        Me.pnlQuery.Controls.Add(Me.txtItemName)
        Me.pnlQuery.Controls.Add(Me.txtUserID)
        Me.pnlQuery.Controls.Add(Me.lbl22)
        Me.pnlQuery.Controls.Add(Me.txtShipCustName)
        Me.pnlQuery.Controls.Add(Me.lbl21)
        Me.pnlQuery.Controls.Add(Me.txtShipTermDscp)
        Me.pnlQuery.Controls.Add(Me.txtShipTerm)
        Me.pnlQuery.Controls.Add(Me.lbl20)
        Me.pnlQuery.Controls.Add(Me.txtINVTypeDscp)
        Me.pnlQuery.Controls.Add(Me.txtINVType)
        Me.pnlQuery.Controls.Add(Me.lbl19)
        Me.pnlQuery.Controls.Add(Me.txtTEL)
        Me.pnlQuery.Controls.Add(Me.lbl18)
        Me.pnlQuery.Controls.Add(Me.txtUBNo)
        Me.pnlQuery.Controls.Add(Me.lbl17)
        Me.pnlQuery.Controls.Add(Me.txtVIPNoE)
        Me.pnlQuery.Controls.Add(Me.lbl16)
        Me.pnlQuery.Controls.Add(Me.txtVIPNoB)
        Me.pnlQuery.Controls.Add(Me.lbl15)
        Me.pnlQuery.Controls.Add(Me.cmdCustTitle)
        Me.pnlQuery.Controls.Add(Me.txtCustName)
        Me.pnlQuery.Controls.Add(Me.lbl14)
        Me.pnlQuery.Controls.Add(Me.txtStatus)
        Me.pnlQuery.Controls.Add(Me.lbl13)
        Me.pnlQuery.Controls.Add(Me.txtShipTimeE)
        Me.pnlQuery.Controls.Add(Me.lbl12)
        Me.pnlQuery.Controls.Add(Me.txtShipTime)
        Me.pnlQuery.Controls.Add(Me.lbl11)
        Me.pnlQuery.Controls.Add(Me.txtShipDateE)
        Me.pnlQuery.Controls.Add(Me.lbl10)
        Me.pnlQuery.Controls.Add(Me.txtShipDateB)
        Me.pnlQuery.Controls.Add(Me.lbl09)
        Me.pnlQuery.Controls.Add(Me.txtOrderDateE)
        Me.pnlQuery.Controls.Add(Me.lbl08)
        Me.pnlQuery.Controls.Add(Me.txtOrderDateB)
        Me.pnlQuery.Controls.Add(Me.lbl07)
        Me.pnlQuery.Controls.Add(Me.txtOrderNoE)
        Me.pnlQuery.Controls.Add(Me.lbl06)
        Me.pnlQuery.Controls.Add(Me.txtOrderNoB)
        Me.pnlQuery.Controls.Add(Me.lbl05)
        Me.pnlQuery.Controls.Add(Me.txtPayTypeDscp)
        Me.pnlQuery.Controls.Add(Me.txtPayType)
        Me.pnlQuery.Controls.Add(Me.lbl04)
        Me.pnlQuery.Controls.Add(Me.txtOrderType)
        Me.pnlQuery.Controls.Add(Me.lbl03)
        Me.pnlQuery.Controls.Add(Me.txtAreaCodeDscp)
        Me.pnlQuery.Controls.Add(Me.txtAreaCode)
        Me.pnlQuery.Controls.Add(Me.lbl02)
        Me.pnlQuery.Controls.Add(Me.txtSource)
        Me.pnlQuery.Controls.Add(Me.txtSourceID)
        Me.pnlQuery.Controls.Add(Me.lbl01)
        Me.pnlQuery.Location = New System.Drawing.Point(1, 3)
        Me.pnlQuery.Name = "pnlQuery"
        Me.pnlQuery.Size = New System.Drawing.Size(488, 507)
        Me.pnlQuery.TabIndex = 0
        '
        'chkNoOrderTypeMD
        '
        Me.chkNoOrderTypeMD.AutoSize = True
        Me.chkNoOrderTypeMD.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkNoOrderTypeMD.Location = New System.Drawing.Point(104, 433)
        Me.chkNoOrderTypeMD.Name = "chkNoOrderTypeMD"
        Me.chkNoOrderTypeMD.Size = New System.Drawing.Size(131, 20)
        Me.chkNoOrderTypeMD.TabIndex = 60
        Me.chkNoOrderTypeMD.Text = "不顯示MD訂單"
        Me.chkNoOrderTypeMD.UseVisualStyleBackColor = False
        '
        'chkNoVoidOrder
        '
        Me.chkNoVoidOrder.AutoSize = True
        Me.chkNoVoidOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkNoVoidOrder.Location = New System.Drawing.Point(243, 433)
        Me.chkNoVoidOrder.Name = "chkNoVoidOrder"
        Me.chkNoVoidOrder.Size = New System.Drawing.Size(171, 20)
        Me.chkNoVoidOrder.TabIndex = 59
        Me.chkNoVoidOrder.Text = "不顯示已作廢的訂單"
        Me.chkNoVoidOrder.UseVisualStyleBackColor = False
        '
        'chkUpdOrder
        '
        Me.chkUpdOrder.AutoSize = True
        Me.chkUpdOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkUpdOrder.Location = New System.Drawing.Point(259, 301)
        Me.chkUpdOrder.Name = "chkUpdOrder"
        Me.chkUpdOrder.Size = New System.Drawing.Size(155, 20)
        Me.chkUpdOrder.TabIndex = 58
        Me.chkUpdOrder.Text = "查詢有改過的訂單"
        Me.chkUpdOrder.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdCancel.Location = New System.Drawing.Point(400, 459)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(77, 40)
        Me.cmdCancel.TabIndex = 57
        Me.cmdCancel.Text = "&X取消"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdOK.Location = New System.Drawing.Point(317, 459)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(77, 40)
        Me.cmdOK.TabIndex = 56
        Me.cmdOK.Text = "&Y查詢"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdClear.Location = New System.Drawing.Point(66, 459)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(77, 40)
        Me.cmdClear.TabIndex = 55
        Me.cmdClear.Text = "&C清除"
        Me.cmdClear.UseVisualStyleBackColor = False
        '
        'cmdSelectItem
        '
        Me.cmdSelectItem.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSelectItem.Location = New System.Drawing.Point(21, 389)
        Me.cmdSelectItem.Name = "cmdSelectItem"
        Me.cmdSelectItem.Size = New System.Drawing.Size(81, 30)
        Me.cmdSelectItem.TabIndex = 54
        Me.cmdSelectItem.Text = "選擇單品"
        Me.cmdSelectItem.UseVisualStyleBackColor = False
        Me.cmdSelectItem.Visible = False
        '
        'txtItemName
        '
        Me.txtItemName.Location = New System.Drawing.Point(105, 391)
        Me.txtItemName.Name = "txtItemName"
        Me.txtItemName.Size = New System.Drawing.Size(374, 27)
        Me.txtItemName.TabIndex = 53
        Me.txtItemName.Visible = False
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(286, 360)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(113, 27)
        Me.txtUserID.TabIndex = 51
        '
        'lbl22
        '
        Me.lbl22.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl22.Location = New System.Drawing.Point(226, 360)
        Me.lbl22.Name = "lbl22"
        Me.lbl22.Size = New System.Drawing.Size(56, 26)
        Me.lbl22.TabIndex = 50
        Me.lbl22.Text = "接單人"
        Me.lbl22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtShipCustName
        '
        Me.txtShipCustName.Location = New System.Drawing.Point(105, 360)
        Me.txtShipCustName.Name = "txtShipCustName"
        Me.txtShipCustName.Size = New System.Drawing.Size(113, 27)
        Me.txtShipCustName.TabIndex = 49
        '
        'lbl21
        '
        Me.lbl21.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl21.Location = New System.Drawing.Point(27, 360)
        Me.lbl21.Name = "lbl21"
        Me.lbl21.Size = New System.Drawing.Size(73, 26)
        Me.lbl21.TabIndex = 48
        Me.lbl21.Text = "收貨人"
        Me.lbl21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtShipTermDscp
        '
        Me.txtShipTermDscp.Location = New System.Drawing.Point(138, 329)
        Me.txtShipTermDscp.Name = "txtShipTermDscp"
        Me.txtShipTermDscp.Size = New System.Drawing.Size(79, 27)
        Me.txtShipTermDscp.TabIndex = 47
        '
        'txtShipTerm
        '
        Me.txtShipTerm.Location = New System.Drawing.Point(104, 329)
        Me.txtShipTerm.Name = "txtShipTerm"
        Me.txtShipTerm.Size = New System.Drawing.Size(31, 27)
        Me.txtShipTerm.TabIndex = 46
        '
        'lbl20
        '
        Me.lbl20.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl20.Location = New System.Drawing.Point(26, 329)
        Me.lbl20.Name = "lbl20"
        Me.lbl20.Size = New System.Drawing.Size(73, 26)
        Me.lbl20.TabIndex = 45
        Me.lbl20.Text = "交貨方式"
        Me.lbl20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtINVTypeDscp
        '
        Me.txtINVTypeDscp.Location = New System.Drawing.Point(138, 298)
        Me.txtINVTypeDscp.Name = "txtINVTypeDscp"
        Me.txtINVTypeDscp.Size = New System.Drawing.Size(79, 27)
        Me.txtINVTypeDscp.TabIndex = 44
        '
        'txtINVType
        '
        Me.txtINVType.Location = New System.Drawing.Point(104, 298)
        Me.txtINVType.Name = "txtINVType"
        Me.txtINVType.Size = New System.Drawing.Size(31, 27)
        Me.txtINVType.TabIndex = 43
        '
        'lbl19
        '
        Me.lbl19.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl19.Location = New System.Drawing.Point(26, 298)
        Me.lbl19.Name = "lbl19"
        Me.lbl19.Size = New System.Drawing.Size(73, 26)
        Me.lbl19.TabIndex = 42
        Me.lbl19.Text = "發票類型"
        Me.lbl19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTEL
        '
        Me.txtTEL.Location = New System.Drawing.Point(296, 267)
        Me.txtTEL.Name = "txtTEL"
        Me.txtTEL.Size = New System.Drawing.Size(133, 27)
        Me.txtTEL.TabIndex = 41
        '
        'lbl18
        '
        Me.lbl18.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl18.Location = New System.Drawing.Point(221, 267)
        Me.lbl18.Name = "lbl18"
        Me.lbl18.Size = New System.Drawing.Size(75, 26)
        Me.lbl18.TabIndex = 40
        Me.lbl18.Text = "客戶電話"
        Me.lbl18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUBNo
        '
        Me.txtUBNo.Location = New System.Drawing.Point(104, 267)
        Me.txtUBNo.Name = "txtUBNo"
        Me.txtUBNo.Size = New System.Drawing.Size(113, 27)
        Me.txtUBNo.TabIndex = 39
        '
        'lbl17
        '
        Me.lbl17.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl17.Location = New System.Drawing.Point(26, 267)
        Me.lbl17.Name = "lbl17"
        Me.lbl17.Size = New System.Drawing.Size(73, 26)
        Me.lbl17.TabIndex = 38
        Me.lbl17.Text = "客戶統編"
        Me.lbl17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVIPNoE
        '
        Me.txtVIPNoE.Location = New System.Drawing.Point(274, 236)
        Me.txtVIPNoE.Name = "txtVIPNoE"
        Me.txtVIPNoE.Size = New System.Drawing.Size(133, 27)
        Me.txtVIPNoE.TabIndex = 37
        '
        'lbl16
        '
        Me.lbl16.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl16.Location = New System.Drawing.Point(239, 236)
        Me.lbl16.Name = "lbl16"
        Me.lbl16.Size = New System.Drawing.Size(35, 26)
        Me.lbl16.TabIndex = 36
        Me.lbl16.Text = "-至-"
        Me.lbl16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVIPNoB
        '
        Me.txtVIPNoB.Location = New System.Drawing.Point(104, 236)
        Me.txtVIPNoB.Name = "txtVIPNoB"
        Me.txtVIPNoB.Size = New System.Drawing.Size(133, 27)
        Me.txtVIPNoB.TabIndex = 35
        '
        'lbl15
        '
        Me.lbl15.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl15.Location = New System.Drawing.Point(26, 236)
        Me.lbl15.Name = "lbl15"
        Me.lbl15.Size = New System.Drawing.Size(73, 26)
        Me.lbl15.TabIndex = 34
        Me.lbl15.Text = "會員編號"
        Me.lbl15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCustTitle
        '
        Me.cmdCustTitle.BackColor = System.Drawing.Color.Turquoise
        Me.cmdCustTitle.Font = New System.Drawing.Font("新細明體", 11.0!)
        Me.cmdCustTitle.Location = New System.Drawing.Point(241, 207)
        Me.cmdCustTitle.Name = "cmdCustTitle"
        Me.cmdCustTitle.Size = New System.Drawing.Size(38, 23)
        Me.cmdCustTitle.TabIndex = 33
        Me.cmdCustTitle.Text = "Mr."
        Me.cmdCustTitle.UseVisualStyleBackColor = False
        Me.cmdCustTitle.Visible = False
        '
        'txtCustName
        '
        Me.txtCustName.Location = New System.Drawing.Point(104, 205)
        Me.txtCustName.Name = "txtCustName"
        Me.txtCustName.Size = New System.Drawing.Size(134, 27)
        Me.txtCustName.TabIndex = 32
        '
        'lbl14
        '
        Me.lbl14.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl14.Location = New System.Drawing.Point(26, 205)
        Me.lbl14.Name = "lbl14"
        Me.lbl14.Size = New System.Drawing.Size(73, 26)
        Me.lbl14.TabIndex = 31
        Me.lbl14.Text = "客戶名稱"
        Me.lbl14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(362, 143)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(71, 27)
        Me.txtStatus.TabIndex = 30
        '
        'lbl13
        '
        Me.lbl13.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl13.ForeColor = System.Drawing.Color.Blue
        Me.lbl13.Location = New System.Drawing.Point(284, 143)
        Me.lbl13.Name = "lbl13"
        Me.lbl13.Size = New System.Drawing.Size(73, 26)
        Me.lbl13.TabIndex = 29
        Me.lbl13.Text = "狀態"
        Me.lbl13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtShipTimeE
        '
        Me.txtShipTimeE.Location = New System.Drawing.Point(201, 143)
        Me.txtShipTimeE.Name = "txtShipTimeE"
        Me.txtShipTimeE.Size = New System.Drawing.Size(55, 27)
        Me.txtShipTimeE.TabIndex = 28
        '
        'lbl12
        '
        Me.lbl12.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl12.Location = New System.Drawing.Point(164, 143)
        Me.lbl12.Name = "lbl12"
        Me.lbl12.Size = New System.Drawing.Size(35, 26)
        Me.lbl12.TabIndex = 26
        Me.lbl12.Text = "-至-"
        Me.lbl12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtShipTime
        '
        Me.txtShipTime.Location = New System.Drawing.Point(105, 143)
        Me.txtShipTime.Name = "txtShipTime"
        Me.txtShipTime.Size = New System.Drawing.Size(55, 27)
        Me.txtShipTime.TabIndex = 25
        '
        'lbl11
        '
        Me.lbl11.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl11.Location = New System.Drawing.Point(27, 143)
        Me.lbl11.Name = "lbl11"
        Me.lbl11.Size = New System.Drawing.Size(73, 26)
        Me.lbl11.TabIndex = 24
        Me.lbl11.Text = "交貨時間"
        Me.lbl11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtShipDateE
        '
        Me.txtShipDateE.Location = New System.Drawing.Point(259, 112)
        Me.txtShipDateE.Name = "txtShipDateE"
        Me.txtShipDateE.Size = New System.Drawing.Size(113, 27)
        Me.txtShipDateE.TabIndex = 23
        '
        'lbl10
        '
        Me.lbl10.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl10.Location = New System.Drawing.Point(221, 112)
        Me.lbl10.Name = "lbl10"
        Me.lbl10.Size = New System.Drawing.Size(35, 26)
        Me.lbl10.TabIndex = 22
        Me.lbl10.Text = "-至-"
        Me.lbl10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtShipDateB
        '
        Me.txtShipDateB.Location = New System.Drawing.Point(104, 112)
        Me.txtShipDateB.Name = "txtShipDateB"
        Me.txtShipDateB.Size = New System.Drawing.Size(113, 27)
        Me.txtShipDateB.TabIndex = 21
        '
        'lbl09
        '
        Me.lbl09.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl09.Location = New System.Drawing.Point(26, 112)
        Me.lbl09.Name = "lbl09"
        Me.lbl09.Size = New System.Drawing.Size(73, 26)
        Me.lbl09.TabIndex = 20
        Me.lbl09.Text = "交貨日期"
        Me.lbl09.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOrderDateE
        '
        Me.txtOrderDateE.Location = New System.Drawing.Point(259, 81)
        Me.txtOrderDateE.Name = "txtOrderDateE"
        Me.txtOrderDateE.Size = New System.Drawing.Size(113, 27)
        Me.txtOrderDateE.TabIndex = 19
        '
        'lbl08
        '
        Me.lbl08.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl08.Location = New System.Drawing.Point(221, 81)
        Me.lbl08.Name = "lbl08"
        Me.lbl08.Size = New System.Drawing.Size(35, 26)
        Me.lbl08.TabIndex = 18
        Me.lbl08.Text = "-至-"
        Me.lbl08.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOrderDateB
        '
        Me.txtOrderDateB.Location = New System.Drawing.Point(104, 81)
        Me.txtOrderDateB.Name = "txtOrderDateB"
        Me.txtOrderDateB.Size = New System.Drawing.Size(113, 27)
        Me.txtOrderDateB.TabIndex = 17
        '
        'lbl07
        '
        Me.lbl07.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl07.Location = New System.Drawing.Point(26, 81)
        Me.lbl07.Name = "lbl07"
        Me.lbl07.Size = New System.Drawing.Size(73, 26)
        Me.lbl07.TabIndex = 16
        Me.lbl07.Text = "訂貨日期"
        Me.lbl07.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOrderNoE
        '
        Me.txtOrderNoE.Location = New System.Drawing.Point(259, 50)
        Me.txtOrderNoE.Name = "txtOrderNoE"
        Me.txtOrderNoE.Size = New System.Drawing.Size(113, 27)
        Me.txtOrderNoE.TabIndex = 15
        '
        'lbl06
        '
        Me.lbl06.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl06.Location = New System.Drawing.Point(221, 50)
        Me.lbl06.Name = "lbl06"
        Me.lbl06.Size = New System.Drawing.Size(35, 26)
        Me.lbl06.TabIndex = 14
        Me.lbl06.Text = "-至-"
        Me.lbl06.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOrderNoB
        '
        Me.txtOrderNoB.Location = New System.Drawing.Point(104, 50)
        Me.txtOrderNoB.Name = "txtOrderNoB"
        Me.txtOrderNoB.Size = New System.Drawing.Size(113, 27)
        Me.txtOrderNoB.TabIndex = 13
        '
        'lbl05
        '
        Me.lbl05.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl05.Location = New System.Drawing.Point(26, 50)
        Me.lbl05.Name = "lbl05"
        Me.lbl05.Size = New System.Drawing.Size(73, 26)
        Me.lbl05.TabIndex = 12
        Me.lbl05.Text = "訂單編號"
        Me.lbl05.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPayTypeDscp
        '
        Me.txtPayTypeDscp.Location = New System.Drawing.Point(439, 52)
        Me.txtPayTypeDscp.Name = "txtPayTypeDscp"
        Me.txtPayTypeDscp.Size = New System.Drawing.Size(40, 27)
        Me.txtPayTypeDscp.TabIndex = 11
        Me.txtPayTypeDscp.Visible = False
        '
        'txtPayType
        '
        Me.txtPayType.Location = New System.Drawing.Point(105, 174)
        Me.txtPayType.Name = "txtPayType"
        Me.txtPayType.Size = New System.Drawing.Size(70, 27)
        Me.txtPayType.TabIndex = 10
        '
        'lbl04
        '
        Me.lbl04.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl04.Location = New System.Drawing.Point(27, 174)
        Me.lbl04.Name = "lbl04"
        Me.lbl04.Size = New System.Drawing.Size(73, 26)
        Me.lbl04.TabIndex = 9
        Me.lbl04.Text = "付款別"
        Me.lbl04.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOrderType
        '
        Me.txtOrderType.Location = New System.Drawing.Point(286, 19)
        Me.txtOrderType.Name = "txtOrderType"
        Me.txtOrderType.Size = New System.Drawing.Size(74, 27)
        Me.txtOrderType.TabIndex = 7
        '
        'lbl03
        '
        Me.lbl03.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl03.Location = New System.Drawing.Point(208, 19)
        Me.lbl03.Name = "lbl03"
        Me.lbl03.Size = New System.Drawing.Size(73, 26)
        Me.lbl03.TabIndex = 6
        Me.lbl03.Text = "訂單類型"
        Me.lbl03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAreaCodeDscp
        '
        Me.txtAreaCodeDscp.Location = New System.Drawing.Point(439, 9)
        Me.txtAreaCodeDscp.Name = "txtAreaCodeDscp"
        Me.txtAreaCodeDscp.Size = New System.Drawing.Size(40, 27)
        Me.txtAreaCodeDscp.TabIndex = 5
        '
        'txtAreaCode
        '
        Me.txtAreaCode.Location = New System.Drawing.Point(387, 205)
        Me.txtAreaCode.Name = "txtAreaCode"
        Me.txtAreaCode.Size = New System.Drawing.Size(70, 27)
        Me.txtAreaCode.TabIndex = 4
        Me.txtAreaCode.Visible = False
        '
        'lbl02
        '
        Me.lbl02.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl02.Location = New System.Drawing.Point(309, 205)
        Me.lbl02.Name = "lbl02"
        Me.lbl02.Size = New System.Drawing.Size(73, 26)
        Me.lbl02.TabIndex = 3
        Me.lbl02.Text = "區域別"
        Me.lbl02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl02.Visible = False
        '
        'txtSource
        '
        Me.txtSource.Location = New System.Drawing.Point(400, 9)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.Size = New System.Drawing.Size(33, 27)
        Me.txtSource.TabIndex = 2
        Me.txtSource.Visible = False
        '
        'txtSourceID
        '
        Me.txtSourceID.Location = New System.Drawing.Point(104, 19)
        Me.txtSourceID.Name = "txtSourceID"
        Me.txtSourceID.Size = New System.Drawing.Size(74, 27)
        Me.txtSourceID.TabIndex = 1
        '
        'lbl01
        '
        Me.lbl01.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lbl01.Location = New System.Drawing.Point(26, 19)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(73, 26)
        Me.lbl01.TabIndex = 0
        Me.lbl01.Text = "來源別"
        Me.lbl01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.Enabled = False
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, False)
        '
        'fmQuery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(492, 552)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmQuery"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmQuery"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlQuery.ResumeLayout(False)
        Me.pnlQuery.PerformLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pnlQuery As System.Windows.Forms.Panel
    Friend WithEvents chkUpdOrder As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdSelectItem As System.Windows.Forms.Button
    Friend WithEvents txtItemName As System.Windows.Forms.TextBox
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents lbl22 As System.Windows.Forms.Label
    Friend WithEvents txtShipCustName As System.Windows.Forms.TextBox
    Friend WithEvents lbl21 As System.Windows.Forms.Label
    Friend WithEvents txtShipTermDscp As System.Windows.Forms.TextBox
    Friend WithEvents txtShipTerm As System.Windows.Forms.TextBox
    Friend WithEvents lbl20 As System.Windows.Forms.Label
    Friend WithEvents txtINVTypeDscp As System.Windows.Forms.TextBox
    Friend WithEvents txtINVType As System.Windows.Forms.TextBox
    Friend WithEvents lbl19 As System.Windows.Forms.Label
    Friend WithEvents txtTEL As System.Windows.Forms.TextBox
    Friend WithEvents lbl18 As System.Windows.Forms.Label
    Friend WithEvents txtUBNo As System.Windows.Forms.TextBox
    Friend WithEvents lbl17 As System.Windows.Forms.Label
    Friend WithEvents txtVIPNoE As System.Windows.Forms.TextBox
    Friend WithEvents lbl16 As System.Windows.Forms.Label
    Friend WithEvents txtVIPNoB As System.Windows.Forms.TextBox
    Friend WithEvents lbl15 As System.Windows.Forms.Label
    Friend WithEvents cmdCustTitle As System.Windows.Forms.Button
    Friend WithEvents txtCustName As System.Windows.Forms.TextBox
    Friend WithEvents lbl14 As System.Windows.Forms.Label
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lbl13 As System.Windows.Forms.Label
    Friend WithEvents txtShipTimeE As System.Windows.Forms.TextBox
    Friend WithEvents lbl12 As System.Windows.Forms.Label
    Friend WithEvents txtShipTime As System.Windows.Forms.TextBox
    Friend WithEvents lbl11 As System.Windows.Forms.Label
    Friend WithEvents txtShipDateE As System.Windows.Forms.TextBox
    Friend WithEvents lbl10 As System.Windows.Forms.Label
    Friend WithEvents txtShipDateB As System.Windows.Forms.TextBox
    Friend WithEvents lbl09 As System.Windows.Forms.Label
    Friend WithEvents txtOrderDateE As System.Windows.Forms.TextBox
    Friend WithEvents lbl08 As System.Windows.Forms.Label
    Friend WithEvents txtOrderDateB As System.Windows.Forms.TextBox
    Friend WithEvents lbl07 As System.Windows.Forms.Label
    Friend WithEvents txtOrderNoE As System.Windows.Forms.TextBox
    Friend WithEvents lbl06 As System.Windows.Forms.Label
    Friend WithEvents txtOrderNoB As System.Windows.Forms.TextBox
    Friend WithEvents lbl05 As System.Windows.Forms.Label
    Friend WithEvents txtPayTypeDscp As System.Windows.Forms.TextBox
    Friend WithEvents txtPayType As System.Windows.Forms.TextBox
    Friend WithEvents lbl04 As System.Windows.Forms.Label
    Friend WithEvents txtOrderType As System.Windows.Forms.TextBox
    Friend WithEvents lbl03 As System.Windows.Forms.Label
    Friend WithEvents txtAreaCodeDscp As System.Windows.Forms.TextBox
    Friend WithEvents txtAreaCode As System.Windows.Forms.TextBox
    Friend WithEvents lbl02 As System.Windows.Forms.Label
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents txtSourceID As System.Windows.Forms.TextBox
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents chkNoOrderTypeMD As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoVoidOrder As System.Windows.Forms.CheckBox
End Class
