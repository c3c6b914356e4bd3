Partial Class fmMDOrder
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmMDOrder))
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDate = New System.Windows.Forms.Label
        Me.lblProgID = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblMode = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.TabPage = New C1.Win.C1Command.C1DockingTab
        Me.pag1 = New C1.Win.C1Command.C1DockingTabPage
        Me.lblAreaCode = New System.Windows.Forms.Label
        Me.txtAreaCode = New System.Windows.Forms.TextBox
        Me.lblOrderType = New System.Windows.Forms.Label
        Me.txtOrderType = New System.Windows.Forms.TextBox
        Me.lblINVType = New System.Windows.Forms.Label
        Me.txtINVType = New System.Windows.Forms.TextBox
        Me.txtShipTEL2MD = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtShipTEL1MD = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtShipCustNameMD = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtINVCustName = New System.Windows.Forms.TextBox
        Me.lblINVCustName = New System.Windows.Forms.Label
        Me.txtUBNo = New System.Windows.Forms.TextBox
        Me.lblUBNo = New System.Windows.Forms.Label
        Me.txtRemark = New System.Windows.Forms.TextBox
        Me.lblRemark = New System.Windows.Forms.Label
        Me.txtSourceID = New System.Windows.Forms.TextBox
        Me.lblSourceID = New System.Windows.Forms.Label
        Me.txtPayType = New System.Windows.Forms.TextBox
        Me.lblPayType = New System.Windows.Forms.Label
        Me.txtOrderNo = New System.Windows.Forms.TextBox
        Me.lblOrderNo = New System.Windows.Forms.Label
        Me.txtAmt = New System.Windows.Forms.TextBox
        Me.lblAmt = New System.Windows.Forms.Label
        Me.txtPayedAmt = New System.Windows.Forms.TextBox
        Me.lblPayedAmt = New System.Windows.Forms.Label
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.txtAddr2 = New System.Windows.Forms.TextBox
        Me.txtAddr1 = New System.Windows.Forms.TextBox
        Me.txtAddr = New System.Windows.Forms.TextBox
        Me.txtZIP = New System.Windows.Forms.TextBox
        Me.lblAddr = New System.Windows.Forms.Label
        Me.txtTEL2 = New System.Windows.Forms.TextBox
        Me.txtTEL1 = New System.Windows.Forms.TextBox
        Me.lblTEL2 = New System.Windows.Forms.Label
        Me.lblTEL1 = New System.Windows.Forms.Label
        Me.txtCustName = New System.Windows.Forms.TextBox
        Me.txtVIPNo = New System.Windows.Forms.TextBox
        Me.lblCustName = New System.Windows.Forms.Label
        Me.lblVIPNo = New System.Windows.Forms.Label
        Me.txtOrderDate = New System.Windows.Forms.TextBox
        Me.lblOrderDate = New System.Windows.Forms.Label
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.cmdAddnew = New System.Windows.Forms.Button
        Me.fgSumItem = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.fgList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.pag3 = New C1.Win.C1Command.C1DockingTabPage
        Me.cmdCalcS2Qty = New System.Windows.Forms.Button
        Me.cmdPrintOrder = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdExec = New System.Windows.Forms.Button
        Me.txtShipTEL2 = New System.Windows.Forms.TextBox
        Me.lblShipTEL2 = New System.Windows.Forms.Label
        Me.txtShipTEL1 = New System.Windows.Forms.TextBox
        Me.lblShipTEL1 = New System.Windows.Forms.Label
        Me.txtShipCustName = New System.Windows.Forms.TextBox
        Me.lblShipCustName = New System.Windows.Forms.Label
        Me.txtRemark2 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtStatus2 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtShipAddr2 = New System.Windows.Forms.TextBox
        Me.txtShipAddr1 = New System.Windows.Forms.TextBox
        Me.txtShipAddr = New System.Windows.Forms.TextBox
        Me.txtShipZIP = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtOrderNo2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtShipTerm = New System.Windows.Forms.TextBox
        Me.txtShipTime = New System.Windows.Forms.TextBox
        Me.lblShipTerm = New System.Windows.Forms.Label
        Me.lblShipTime = New System.Windows.Forms.Label
        Me.txtShipDate = New System.Windows.Forms.TextBox
        Me.lblShipDate = New System.Windows.Forms.Label
        Me.fgItem = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage.SuspendLayout()
        Me.pag1.SuspendLayout()
        Me.pag2.SuspendLayout()
        CType(Me.fgSumItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag3.SuspendLayout()
        CType(Me.fgItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.lblDate)
        Me.pnlTop.Controls.Add(Me.lblProgID)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1016, 40)
        Me.pnlTop.TabIndex = 2
        '
        'lblDate
        '
        Me.lblDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDate.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(864, 9)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(146, 26)
        Me.lblDate.TabIndex = 2
        Me.lblDate.Text = "2014-09-11"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProgID
        '
        Me.lblProgID.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblProgID.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgID.Location = New System.Drawing.Point(12, 9)
        Me.lblProgID.Name = "lblProgID"
        Me.lblProgID.Size = New System.Drawing.Size(110, 26)
        Me.lblProgID.TabIndex = 1
        Me.lblProgID.Text = "fmMDOrder"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(314, 1)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(339, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "大宗訂單作業畫面"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.pnlBottom)
        Me.pnlMain.Controls.Add(Me.TabPage)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1016, 698)
        Me.pnlMain.TabIndex = 3
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.lblMode)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 650)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1016, 48)
        Me.pnlBottom.TabIndex = 3
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(178, 4)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(715, 41)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.White
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblMode.Location = New System.Drawing.Point(9, 11)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(147, 27)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(916, 4)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(92, 38)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'TabPage
        '
        Me.TabPage.Controls.Add(Me.pag1)
        Me.TabPage.Controls.Add(Me.pag2)
        Me.TabPage.Controls.Add(Me.pag3)
        Me.TabPage.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage.ItemSize = New System.Drawing.Size(120, 36)
        Me.TabPage.Location = New System.Drawing.Point(3, 3)
        Me.TabPage.Name = "TabPage"
        Me.TabPage.SelectedIndex = 2
        Me.TabPage.Size = New System.Drawing.Size(1007, 639)
        Me.TabPage.TabIndex = 2
        Me.TabPage.TabsSpacing = 1
        Me.TabPage.TabStyle = C1.Win.C1Command.TabStyleEnum.Office
        Me.TabPage.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'pag1
        '
        Me.pag1.CaptionText = "TabPage1"
        Me.pag1.Controls.Add(Me.lblAreaCode)
        Me.pag1.Controls.Add(Me.txtAreaCode)
        Me.pag1.Controls.Add(Me.lblOrderType)
        Me.pag1.Controls.Add(Me.txtOrderType)
        Me.pag1.Controls.Add(Me.lblINVType)
        Me.pag1.Controls.Add(Me.txtINVType)
        Me.pag1.Controls.Add(Me.txtShipTEL2MD)
        Me.pag1.Controls.Add(Me.Label2)
        Me.pag1.Controls.Add(Me.txtShipTEL1MD)
        Me.pag1.Controls.Add(Me.Label3)
        Me.pag1.Controls.Add(Me.txtShipCustNameMD)
        Me.pag1.Controls.Add(Me.Label4)
        Me.pag1.Controls.Add(Me.txtINVCustName)
        Me.pag1.Controls.Add(Me.lblINVCustName)
        Me.pag1.Controls.Add(Me.txtUBNo)
        Me.pag1.Controls.Add(Me.lblUBNo)
        Me.pag1.Controls.Add(Me.txtRemark)
        Me.pag1.Controls.Add(Me.lblRemark)
        Me.pag1.Controls.Add(Me.txtSourceID)
        Me.pag1.Controls.Add(Me.lblSourceID)
        Me.pag1.Controls.Add(Me.txtPayType)
        Me.pag1.Controls.Add(Me.lblPayType)
        Me.pag1.Controls.Add(Me.txtOrderNo)
        Me.pag1.Controls.Add(Me.lblOrderNo)
        Me.pag1.Controls.Add(Me.txtAmt)
        Me.pag1.Controls.Add(Me.lblAmt)
        Me.pag1.Controls.Add(Me.txtPayedAmt)
        Me.pag1.Controls.Add(Me.lblPayedAmt)
        Me.pag1.Controls.Add(Me.txtStatus)
        Me.pag1.Controls.Add(Me.lblStatus)
        Me.pag1.Controls.Add(Me.txtAddr2)
        Me.pag1.Controls.Add(Me.txtAddr1)
        Me.pag1.Controls.Add(Me.txtAddr)
        Me.pag1.Controls.Add(Me.txtZIP)
        Me.pag1.Controls.Add(Me.lblAddr)
        Me.pag1.Controls.Add(Me.txtTEL2)
        Me.pag1.Controls.Add(Me.txtTEL1)
        Me.pag1.Controls.Add(Me.lblTEL2)
        Me.pag1.Controls.Add(Me.lblTEL1)
        Me.pag1.Controls.Add(Me.txtCustName)
        Me.pag1.Controls.Add(Me.txtVIPNo)
        Me.pag1.Controls.Add(Me.lblCustName)
        Me.pag1.Controls.Add(Me.lblVIPNo)
        Me.pag1.Controls.Add(Me.txtOrderDate)
        Me.pag1.Controls.Add(Me.lblOrderDate)
        Me.pag1.Location = New System.Drawing.Point(1, 39)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(1005, 599)
        Me.pag1.TabIndex = 0
        Me.pag1.Text = "TabPage1"
        '
        'lblAreaCode
        '
        Me.lblAreaCode.AutoSize = True
        Me.lblAreaCode.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblAreaCode.Location = New System.Drawing.Point(692, 278)
        Me.lblAreaCode.Name = "lblAreaCode"
        Me.lblAreaCode.Size = New System.Drawing.Size(63, 17)
        Me.lblAreaCode.TabIndex = 115
        Me.lblAreaCode.Text = "區域別:"
        '
        'txtAreaCode
        '
        Me.txtAreaCode.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtAreaCode.Location = New System.Drawing.Point(760, 274)
        Me.txtAreaCode.Name = "txtAreaCode"
        Me.txtAreaCode.Size = New System.Drawing.Size(82, 28)
        Me.txtAreaCode.TabIndex = 116
        '
        'lblOrderType
        '
        Me.lblOrderType.AutoSize = True
        Me.lblOrderType.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lblOrderType.Location = New System.Drawing.Point(443, 35)
        Me.lblOrderType.Name = "lblOrderType"
        Me.lblOrderType.Size = New System.Drawing.Size(76, 16)
        Me.lblOrderType.TabIndex = 113
        Me.lblOrderType.Text = "訂單類型:"
        '
        'txtOrderType
        '
        Me.txtOrderType.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtOrderType.Location = New System.Drawing.Point(524, 30)
        Me.txtOrderType.Name = "txtOrderType"
        Me.txtOrderType.Size = New System.Drawing.Size(83, 28)
        Me.txtOrderType.TabIndex = 114
        '
        'lblINVType
        '
        Me.lblINVType.AutoSize = True
        Me.lblINVType.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lblINVType.Location = New System.Drawing.Point(33, 181)
        Me.lblINVType.Name = "lblINVType"
        Me.lblINVType.Size = New System.Drawing.Size(108, 16)
        Me.lblINVType.TabIndex = 111
        Me.lblINVType.Text = "發票處理方式:"
        '
        'txtINVType
        '
        Me.txtINVType.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtINVType.Location = New System.Drawing.Point(145, 176)
        Me.txtINVType.Name = "txtINVType"
        Me.txtINVType.Size = New System.Drawing.Size(57, 28)
        Me.txtINVType.TabIndex = 112
        '
        'txtShipTEL2MD
        '
        Me.txtShipTEL2MD.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipTEL2MD.Location = New System.Drawing.Point(496, 333)
        Me.txtShipTEL2MD.Name = "txtShipTEL2MD"
        Me.txtShipTEL2MD.Size = New System.Drawing.Size(127, 28)
        Me.txtShipTEL2MD.TabIndex = 107
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(441, 337)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 17)
        Me.Label2.TabIndex = 110
        Me.Label2.Text = "手機:"
        '
        'txtShipTEL1MD
        '
        Me.txtShipTEL1MD.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipTEL1MD.Location = New System.Drawing.Point(312, 333)
        Me.txtShipTEL1MD.Name = "txtShipTEL1MD"
        Me.txtShipTEL1MD.Size = New System.Drawing.Size(127, 28)
        Me.txtShipTEL1MD.TabIndex = 106
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(254, 337)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 17)
        Me.Label3.TabIndex = 109
        Me.Label3.Text = "電話:"
        '
        'txtShipCustNameMD
        '
        Me.txtShipCustNameMD.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipCustNameMD.Location = New System.Drawing.Point(116, 333)
        Me.txtShipCustNameMD.Name = "txtShipCustNameMD"
        Me.txtShipCustNameMD.Size = New System.Drawing.Size(136, 28)
        Me.txtShipCustNameMD.TabIndex = 105
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("新細明體", 12.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(50, 339)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 17)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "收貨人:"
        '
        'txtINVCustName
        '
        Me.txtINVCustName.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtINVCustName.Location = New System.Drawing.Point(115, 280)
        Me.txtINVCustName.Name = "txtINVCustName"
        Me.txtINVCustName.Size = New System.Drawing.Size(150, 28)
        Me.txtINVCustName.TabIndex = 102
        '
        'lblINVCustName
        '
        Me.lblINVCustName.AutoSize = True
        Me.lblINVCustName.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblINVCustName.Location = New System.Drawing.Point(29, 285)
        Me.lblINVCustName.Name = "lblINVCustName"
        Me.lblINVCustName.Size = New System.Drawing.Size(80, 17)
        Me.lblINVCustName.TabIndex = 101
        Me.lblINVCustName.Text = "發票抬頭:"
        '
        'txtUBNo
        '
        Me.txtUBNo.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtUBNo.Location = New System.Drawing.Point(320, 279)
        Me.txtUBNo.Name = "txtUBNo"
        Me.txtUBNo.Size = New System.Drawing.Size(112, 28)
        Me.txtUBNo.TabIndex = 104
        '
        'lblUBNo
        '
        Me.lblUBNo.AutoSize = True
        Me.lblUBNo.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblUBNo.ForeColor = System.Drawing.Color.Blue
        Me.lblUBNo.Location = New System.Drawing.Point(271, 284)
        Me.lblUBNo.Name = "lblUBNo"
        Me.lblUBNo.Size = New System.Drawing.Size(46, 17)
        Me.lblUBNo.TabIndex = 103
        Me.lblUBNo.Text = "統編:"
        '
        'txtRemark
        '
        Me.txtRemark.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtRemark.Location = New System.Drawing.Point(115, 227)
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(503, 28)
        Me.txtRemark.TabIndex = 100
        '
        'lblRemark
        '
        Me.lblRemark.AutoSize = True
        Me.lblRemark.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblRemark.Location = New System.Drawing.Point(33, 232)
        Me.lblRemark.Name = "lblRemark"
        Me.lblRemark.Size = New System.Drawing.Size(80, 17)
        Me.lblRemark.TabIndex = 99
        Me.lblRemark.Text = "備註說明:"
        '
        'txtSourceID
        '
        Me.txtSourceID.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtSourceID.Location = New System.Drawing.Point(760, 221)
        Me.txtSourceID.Name = "txtSourceID"
        Me.txtSourceID.Size = New System.Drawing.Size(82, 28)
        Me.txtSourceID.TabIndex = 97
        '
        'lblSourceID
        '
        Me.lblSourceID.AutoSize = True
        Me.lblSourceID.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblSourceID.ForeColor = System.Drawing.Color.Blue
        Me.lblSourceID.Location = New System.Drawing.Point(693, 226)
        Me.lblSourceID.Name = "lblSourceID"
        Me.lblSourceID.Size = New System.Drawing.Size(63, 17)
        Me.lblSourceID.TabIndex = 98
        Me.lblSourceID.Text = "來源別:"
        '
        'txtPayType
        '
        Me.txtPayType.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtPayType.Location = New System.Drawing.Point(616, 174)
        Me.txtPayType.Name = "txtPayType"
        Me.txtPayType.Size = New System.Drawing.Size(65, 28)
        Me.txtPayType.TabIndex = 90
        '
        'lblPayType
        '
        Me.lblPayType.AutoSize = True
        Me.lblPayType.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblPayType.ForeColor = System.Drawing.Color.Blue
        Me.lblPayType.Location = New System.Drawing.Point(547, 181)
        Me.lblPayType.Name = "lblPayType"
        Me.lblPayType.Size = New System.Drawing.Size(63, 17)
        Me.lblPayType.TabIndex = 96
        Me.lblPayType.Text = "付款別:"
        '
        'txtOrderNo
        '
        Me.txtOrderNo.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtOrderNo.Location = New System.Drawing.Point(313, 30)
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.txtOrderNo.Size = New System.Drawing.Size(113, 28)
        Me.txtOrderNo.TabIndex = 87
        Me.txtOrderNo.TabStop = False
        '
        'lblOrderNo
        '
        Me.lblOrderNo.AutoSize = True
        Me.lblOrderNo.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblOrderNo.Location = New System.Drawing.Point(231, 35)
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Size = New System.Drawing.Size(80, 17)
        Me.lblOrderNo.TabIndex = 95
        Me.lblOrderNo.Text = "訂單編號:"
        '
        'txtAmt
        '
        Me.txtAmt.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtAmt.Location = New System.Drawing.Point(457, 173)
        Me.txtAmt.Name = "txtAmt"
        Me.txtAmt.Size = New System.Drawing.Size(74, 28)
        Me.txtAmt.TabIndex = 89
        Me.txtAmt.TabStop = False
        '
        'lblAmt
        '
        Me.lblAmt.AutoSize = True
        Me.lblAmt.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblAmt.Location = New System.Drawing.Point(393, 179)
        Me.lblAmt.Name = "lblAmt"
        Me.lblAmt.Size = New System.Drawing.Size(63, 17)
        Me.lblAmt.TabIndex = 94
        Me.lblAmt.Text = "總金額:"
        '
        'txtPayedAmt
        '
        Me.txtPayedAmt.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtPayedAmt.Location = New System.Drawing.Point(315, 173)
        Me.txtPayedAmt.Name = "txtPayedAmt"
        Me.txtPayedAmt.Size = New System.Drawing.Size(74, 28)
        Me.txtPayedAmt.TabIndex = 88
        '
        'lblPayedAmt
        '
        Me.lblPayedAmt.AutoSize = True
        Me.lblPayedAmt.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblPayedAmt.ForeColor = System.Drawing.Color.Blue
        Me.lblPayedAmt.Location = New System.Drawing.Point(265, 179)
        Me.lblPayedAmt.Name = "lblPayedAmt"
        Me.lblPayedAmt.Size = New System.Drawing.Size(46, 17)
        Me.lblPayedAmt.TabIndex = 93
        Me.lblPayedAmt.Text = "訂金:"
        '
        'txtStatus
        '
        Me.txtStatus.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtStatus.Location = New System.Drawing.Point(760, 174)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(74, 28)
        Me.txtStatus.TabIndex = 91
        Me.txtStatus.TabStop = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblStatus.ForeColor = System.Drawing.Color.Blue
        Me.lblStatus.Location = New System.Drawing.Point(708, 180)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(46, 17)
        Me.lblStatus.TabIndex = 92
        Me.lblStatus.Text = "狀態:"
        '
        'txtAddr2
        '
        Me.txtAddr2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtAddr2.Location = New System.Drawing.Point(252, 121)
        Me.txtAddr2.Name = "txtAddr2"
        Me.txtAddr2.Size = New System.Drawing.Size(65, 28)
        Me.txtAddr2.TabIndex = 86
        Me.txtAddr2.TabStop = False
        Me.txtAddr2.Text = "台南市"
        '
        'txtAddr1
        '
        Me.txtAddr1.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtAddr1.Location = New System.Drawing.Point(186, 121)
        Me.txtAddr1.Name = "txtAddr1"
        Me.txtAddr1.Size = New System.Drawing.Size(65, 28)
        Me.txtAddr1.TabIndex = 85
        Me.txtAddr1.TabStop = False
        Me.txtAddr1.Text = "台南市"
        '
        'txtAddr
        '
        Me.txtAddr.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtAddr.Location = New System.Drawing.Point(320, 121)
        Me.txtAddr.Name = "txtAddr"
        Me.txtAddr.Size = New System.Drawing.Size(460, 28)
        Me.txtAddr.TabIndex = 83
        '
        'txtZIP
        '
        Me.txtZIP.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtZIP.Location = New System.Drawing.Point(125, 121)
        Me.txtZIP.Name = "txtZIP"
        Me.txtZIP.Size = New System.Drawing.Size(55, 28)
        Me.txtZIP.TabIndex = 82
        Me.txtZIP.Text = "12345"
        '
        'lblAddr
        '
        Me.lblAddr.AutoSize = True
        Me.lblAddr.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblAddr.Location = New System.Drawing.Point(73, 127)
        Me.lblAddr.Name = "lblAddr"
        Me.lblAddr.Size = New System.Drawing.Size(46, 17)
        Me.lblAddr.TabIndex = 84
        Me.lblAddr.Text = "地址:"
        '
        'txtTEL2
        '
        Me.txtTEL2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtTEL2.Location = New System.Drawing.Point(707, 74)
        Me.txtTEL2.Name = "txtTEL2"
        Me.txtTEL2.Size = New System.Drawing.Size(144, 28)
        Me.txtTEL2.TabIndex = 36
        '
        'txtTEL1
        '
        Me.txtTEL1.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtTEL1.Location = New System.Drawing.Point(524, 75)
        Me.txtTEL1.Name = "txtTEL1"
        Me.txtTEL1.Size = New System.Drawing.Size(127, 28)
        Me.txtTEL1.TabIndex = 35
        '
        'lblTEL2
        '
        Me.lblTEL2.AutoSize = True
        Me.lblTEL2.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblTEL2.ForeColor = System.Drawing.Color.Blue
        Me.lblTEL2.Location = New System.Drawing.Point(657, 80)
        Me.lblTEL2.Name = "lblTEL2"
        Me.lblTEL2.Size = New System.Drawing.Size(46, 17)
        Me.lblTEL2.TabIndex = 40
        Me.lblTEL2.Text = "手機:"
        '
        'lblTEL1
        '
        Me.lblTEL1.AutoSize = True
        Me.lblTEL1.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblTEL1.ForeColor = System.Drawing.Color.Blue
        Me.lblTEL1.Location = New System.Drawing.Point(477, 79)
        Me.lblTEL1.Name = "lblTEL1"
        Me.lblTEL1.Size = New System.Drawing.Size(46, 17)
        Me.lblTEL1.TabIndex = 39
        Me.lblTEL1.Text = "電話:"
        '
        'txtCustName
        '
        Me.txtCustName.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtCustName.Location = New System.Drawing.Point(290, 74)
        Me.txtCustName.Name = "txtCustName"
        Me.txtCustName.Size = New System.Drawing.Size(136, 28)
        Me.txtCustName.TabIndex = 34
        '
        'txtVIPNo
        '
        Me.txtVIPNo.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtVIPNo.Location = New System.Drawing.Point(122, 74)
        Me.txtVIPNo.Name = "txtVIPNo"
        Me.txtVIPNo.Size = New System.Drawing.Size(82, 28)
        Me.txtVIPNo.TabIndex = 33
        '
        'lblCustName
        '
        Me.lblCustName.AutoSize = True
        Me.lblCustName.Font = New System.Drawing.Font("新細明體", 12.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblCustName.ForeColor = System.Drawing.Color.Blue
        Me.lblCustName.Location = New System.Drawing.Point(210, 80)
        Me.lblCustName.Name = "lblCustName"
        Me.lblCustName.Size = New System.Drawing.Size(80, 17)
        Me.lblCustName.TabIndex = 38
        Me.lblCustName.Text = "客戶名稱:"
        '
        'lblVIPNo
        '
        Me.lblVIPNo.AutoSize = True
        Me.lblVIPNo.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblVIPNo.ForeColor = System.Drawing.Color.Blue
        Me.lblVIPNo.Location = New System.Drawing.Point(40, 79)
        Me.lblVIPNo.Name = "lblVIPNo"
        Me.lblVIPNo.Size = New System.Drawing.Size(80, 17)
        Me.lblVIPNo.TabIndex = 37
        Me.lblVIPNo.Text = "會員編號:"
        '
        'txtOrderDate
        '
        Me.txtOrderDate.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtOrderDate.Location = New System.Drawing.Point(120, 30)
        Me.txtOrderDate.Name = "txtOrderDate"
        Me.txtOrderDate.Size = New System.Drawing.Size(82, 28)
        Me.txtOrderDate.TabIndex = 26
        '
        'lblOrderDate
        '
        Me.lblOrderDate.AutoSize = True
        Me.lblOrderDate.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblOrderDate.ForeColor = System.Drawing.Color.Blue
        Me.lblOrderDate.Location = New System.Drawing.Point(38, 35)
        Me.lblOrderDate.Name = "lblOrderDate"
        Me.lblOrderDate.Size = New System.Drawing.Size(80, 17)
        Me.lblOrderDate.TabIndex = 27
        Me.lblOrderDate.Text = "訂貨日期:"
        '
        'pag2
        '
        Me.pag2.Controls.Add(Me.cmdUpdate)
        Me.pag2.Controls.Add(Me.cmdAddnew)
        Me.pag2.Controls.Add(Me.fgSumItem)
        Me.pag2.Controls.Add(Me.fgList)
        Me.pag2.Location = New System.Drawing.Point(1, 39)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(1005, 599)
        Me.pag2.TabIndex = 1
        Me.pag2.Text = "TabPage2"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdUpdate.Location = New System.Drawing.Point(883, 338)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(105, 44)
        Me.cmdUpdate.TabIndex = 26
        Me.cmdUpdate.Text = "&U修正"
        Me.cmdUpdate.UseVisualStyleBackColor = False
        '
        'cmdAddnew
        '
        Me.cmdAddnew.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdAddnew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAddnew.Location = New System.Drawing.Point(883, 404)
        Me.cmdAddnew.Name = "cmdAddnew"
        Me.cmdAddnew.Size = New System.Drawing.Size(105, 44)
        Me.cmdAddnew.TabIndex = 25
        Me.cmdAddnew.Text = "&A新增"
        Me.cmdAddnew.UseVisualStyleBackColor = False
        '
        'fgSumItem
        '
        Me.fgSumItem.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgSumItem.ExtendLastCol = True
        Me.fgSumItem.FixedCols = 0
        Me.fgSumItem.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgSumItem.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgSumItem.Location = New System.Drawing.Point(12, 299)
        Me.fgSumItem.Name = "fgSumItem"
        Me.fgSumItem.NodeClosedPicture = Nothing
        Me.fgSumItem.NodeOpenPicture = Nothing
        Me.fgSumItem.OutlineCol = -1
        Me.fgSumItem.RowHeightMin = 30
        Me.fgSumItem.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionFree
        Me.fgSumItem.Size = New System.Drawing.Size(840, 286)
        Me.fgSumItem.StyleInfo = resources.GetString("fgSumItem.StyleInfo")
        Me.fgSumItem.TabIndex = 24
        Me.fgSumItem.TreeColor = System.Drawing.Color.DarkGray
        Me.fgSumItem.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'fgList
        '
        Me.fgList.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgList.ExtendLastCol = True
        Me.fgList.FixedCols = 0
        Me.fgList.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgList.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgList.Location = New System.Drawing.Point(12, 21)
        Me.fgList.Name = "fgList"
        Me.fgList.NodeClosedPicture = Nothing
        Me.fgList.NodeOpenPicture = Nothing
        Me.fgList.OutlineCol = -1
        Me.fgList.RowHeightMin = 30
        Me.fgList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionFree
        Me.fgList.Size = New System.Drawing.Size(976, 256)
        Me.fgList.StyleInfo = resources.GetString("fgList.StyleInfo")
        Me.fgList.TabIndex = 23
        Me.fgList.TreeColor = System.Drawing.Color.DarkGray
        Me.fgList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'pag3
        '
        Me.pag3.Controls.Add(Me.cmdCalcS2Qty)
        Me.pag3.Controls.Add(Me.cmdPrintOrder)
        Me.pag3.Controls.Add(Me.cmdCancel)
        Me.pag3.Controls.Add(Me.cmdExec)
        Me.pag3.Controls.Add(Me.txtShipTEL2)
        Me.pag3.Controls.Add(Me.lblShipTEL2)
        Me.pag3.Controls.Add(Me.txtShipTEL1)
        Me.pag3.Controls.Add(Me.lblShipTEL1)
        Me.pag3.Controls.Add(Me.txtShipCustName)
        Me.pag3.Controls.Add(Me.lblShipCustName)
        Me.pag3.Controls.Add(Me.txtRemark2)
        Me.pag3.Controls.Add(Me.Label6)
        Me.pag3.Controls.Add(Me.txtStatus2)
        Me.pag3.Controls.Add(Me.Label7)
        Me.pag3.Controls.Add(Me.txtShipAddr2)
        Me.pag3.Controls.Add(Me.txtShipAddr1)
        Me.pag3.Controls.Add(Me.txtShipAddr)
        Me.pag3.Controls.Add(Me.txtShipZIP)
        Me.pag3.Controls.Add(Me.Label5)
        Me.pag3.Controls.Add(Me.txtOrderNo2)
        Me.pag3.Controls.Add(Me.Label1)
        Me.pag3.Controls.Add(Me.txtShipTerm)
        Me.pag3.Controls.Add(Me.txtShipTime)
        Me.pag3.Controls.Add(Me.lblShipTerm)
        Me.pag3.Controls.Add(Me.lblShipTime)
        Me.pag3.Controls.Add(Me.txtShipDate)
        Me.pag3.Controls.Add(Me.lblShipDate)
        Me.pag3.Controls.Add(Me.fgItem)
        Me.pag3.Location = New System.Drawing.Point(1, 39)
        Me.pag3.Name = "pag3"
        Me.pag3.Size = New System.Drawing.Size(1005, 599)
        Me.pag3.TabIndex = 2
        Me.pag3.Text = "第1页"
        '
        'cmdCalcS2Qty
        '
        Me.cmdCalcS2Qty.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdCalcS2Qty.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCalcS2Qty.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalcS2Qty.Location = New System.Drawing.Point(875, 224)
        Me.cmdCalcS2Qty.Name = "cmdCalcS2Qty"
        Me.cmdCalcS2Qty.Size = New System.Drawing.Size(101, 44)
        Me.cmdCalcS2Qty.TabIndex = 122
        Me.cmdCalcS2Qty.Text = "帶入S2數量"
        Me.cmdCalcS2Qty.UseVisualStyleBackColor = False
        Me.cmdCalcS2Qty.Visible = False
        '
        'cmdPrintOrder
        '
        Me.cmdPrintOrder.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdPrintOrder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPrintOrder.Location = New System.Drawing.Point(889, 521)
        Me.cmdPrintOrder.Name = "cmdPrintOrder"
        Me.cmdPrintOrder.Size = New System.Drawing.Size(111, 44)
        Me.cmdPrintOrder.TabIndex = 121
        Me.cmdPrintOrder.Text = "列印訂單"
        Me.cmdPrintOrder.UseVisualStyleBackColor = False
        Me.cmdPrintOrder.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(898, 392)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(92, 44)
        Me.cmdCancel.TabIndex = 120
        Me.cmdCancel.Text = "&X取消"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdExec
        '
        Me.cmdExec.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdExec.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdExec.Location = New System.Drawing.Point(898, 331)
        Me.cmdExec.Name = "cmdExec"
        Me.cmdExec.Size = New System.Drawing.Size(92, 44)
        Me.cmdExec.TabIndex = 119
        Me.cmdExec.Text = "&Y確認"
        Me.cmdExec.UseVisualStyleBackColor = False
        '
        'txtShipTEL2
        '
        Me.txtShipTEL2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipTEL2.Location = New System.Drawing.Point(510, 83)
        Me.txtShipTEL2.Name = "txtShipTEL2"
        Me.txtShipTEL2.Size = New System.Drawing.Size(127, 28)
        Me.txtShipTEL2.TabIndex = 115
        '
        'lblShipTEL2
        '
        Me.lblShipTEL2.AutoSize = True
        Me.lblShipTEL2.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblShipTEL2.ForeColor = System.Drawing.Color.Blue
        Me.lblShipTEL2.Location = New System.Drawing.Point(458, 89)
        Me.lblShipTEL2.Name = "lblShipTEL2"
        Me.lblShipTEL2.Size = New System.Drawing.Size(46, 17)
        Me.lblShipTEL2.TabIndex = 118
        Me.lblShipTEL2.Text = "手機:"
        '
        'txtShipTEL1
        '
        Me.txtShipTEL1.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipTEL1.Location = New System.Drawing.Point(326, 83)
        Me.txtShipTEL1.Name = "txtShipTEL1"
        Me.txtShipTEL1.Size = New System.Drawing.Size(127, 28)
        Me.txtShipTEL1.TabIndex = 114
        '
        'lblShipTEL1
        '
        Me.lblShipTEL1.AutoSize = True
        Me.lblShipTEL1.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblShipTEL1.ForeColor = System.Drawing.Color.Blue
        Me.lblShipTEL1.Location = New System.Drawing.Point(268, 87)
        Me.lblShipTEL1.Name = "lblShipTEL1"
        Me.lblShipTEL1.Size = New System.Drawing.Size(46, 17)
        Me.lblShipTEL1.TabIndex = 117
        Me.lblShipTEL1.Text = "電話:"
        '
        'txtShipCustName
        '
        Me.txtShipCustName.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipCustName.Location = New System.Drawing.Point(130, 83)
        Me.txtShipCustName.Name = "txtShipCustName"
        Me.txtShipCustName.Size = New System.Drawing.Size(136, 28)
        Me.txtShipCustName.TabIndex = 113
        '
        'lblShipCustName
        '
        Me.lblShipCustName.AutoSize = True
        Me.lblShipCustName.Font = New System.Drawing.Font("新細明體", 12.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblShipCustName.ForeColor = System.Drawing.Color.Blue
        Me.lblShipCustName.Location = New System.Drawing.Point(64, 89)
        Me.lblShipCustName.Name = "lblShipCustName"
        Me.lblShipCustName.Size = New System.Drawing.Size(63, 17)
        Me.lblShipCustName.TabIndex = 116
        Me.lblShipCustName.Text = "收貨人:"
        '
        'txtRemark2
        '
        Me.txtRemark2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtRemark2.Location = New System.Drawing.Point(134, 178)
        Me.txtRemark2.Name = "txtRemark2"
        Me.txtRemark2.Size = New System.Drawing.Size(503, 28)
        Me.txtRemark2.TabIndex = 112
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.Label6.Location = New System.Drawing.Point(52, 183)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 17)
        Me.Label6.TabIndex = 111
        Me.Label6.Text = "備註說明:"
        '
        'txtStatus2
        '
        Me.txtStatus2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtStatus2.Location = New System.Drawing.Point(726, 81)
        Me.txtStatus2.Name = "txtStatus2"
        Me.txtStatus2.Size = New System.Drawing.Size(85, 28)
        Me.txtStatus2.TabIndex = 109
        Me.txtStatus2.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(674, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 17)
        Me.Label7.TabIndex = 110
        Me.Label7.Text = "狀態:"
        '
        'txtShipAddr2
        '
        Me.txtShipAddr2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipAddr2.Location = New System.Drawing.Point(261, 127)
        Me.txtShipAddr2.Name = "txtShipAddr2"
        Me.txtShipAddr2.Size = New System.Drawing.Size(65, 28)
        Me.txtShipAddr2.TabIndex = 108
        Me.txtShipAddr2.TabStop = False
        Me.txtShipAddr2.Text = "台南市"
        '
        'txtShipAddr1
        '
        Me.txtShipAddr1.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipAddr1.Location = New System.Drawing.Point(195, 127)
        Me.txtShipAddr1.Name = "txtShipAddr1"
        Me.txtShipAddr1.Size = New System.Drawing.Size(65, 28)
        Me.txtShipAddr1.TabIndex = 107
        Me.txtShipAddr1.TabStop = False
        Me.txtShipAddr1.Text = "台南市"
        '
        'txtShipAddr
        '
        Me.txtShipAddr.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipAddr.Location = New System.Drawing.Point(329, 127)
        Me.txtShipAddr.Name = "txtShipAddr"
        Me.txtShipAddr.Size = New System.Drawing.Size(459, 28)
        Me.txtShipAddr.TabIndex = 105
        '
        'txtShipZIP
        '
        Me.txtShipZIP.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipZIP.Location = New System.Drawing.Point(134, 127)
        Me.txtShipZIP.Name = "txtShipZIP"
        Me.txtShipZIP.Size = New System.Drawing.Size(55, 28)
        Me.txtShipZIP.TabIndex = 104
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.Label5.Location = New System.Drawing.Point(50, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 17)
        Me.Label5.TabIndex = 106
        Me.Label5.Text = "收貨地址:"
        '
        'txtOrderNo2
        '
        Me.txtOrderNo2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.txtOrderNo2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtOrderNo2.Location = New System.Drawing.Point(107, 27)
        Me.txtOrderNo2.Name = "txtOrderNo2"
        Me.txtOrderNo2.Size = New System.Drawing.Size(113, 28)
        Me.txtOrderNo2.TabIndex = 96
        Me.txtOrderNo2.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.Label1.Location = New System.Drawing.Point(25, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 17)
        Me.Label1.TabIndex = 97
        Me.Label1.Text = "訂單編號:"
        '
        'txtShipTerm
        '
        Me.txtShipTerm.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipTerm.Location = New System.Drawing.Point(753, 28)
        Me.txtShipTerm.Name = "txtShipTerm"
        Me.txtShipTerm.Size = New System.Drawing.Size(116, 28)
        Me.txtShipTerm.TabIndex = 29
        '
        'txtShipTime
        '
        Me.txtShipTime.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipTime.Location = New System.Drawing.Point(553, 28)
        Me.txtShipTime.Name = "txtShipTime"
        Me.txtShipTime.Size = New System.Drawing.Size(78, 28)
        Me.txtShipTime.TabIndex = 28
        '
        'lblShipTerm
        '
        Me.lblShipTerm.AutoSize = True
        Me.lblShipTerm.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblShipTerm.ForeColor = System.Drawing.Color.Blue
        Me.lblShipTerm.Location = New System.Drawing.Point(667, 34)
        Me.lblShipTerm.Name = "lblShipTerm"
        Me.lblShipTerm.Size = New System.Drawing.Size(80, 17)
        Me.lblShipTerm.TabIndex = 32
        Me.lblShipTerm.Text = "交貨方式:"
        '
        'lblShipTime
        '
        Me.lblShipTime.AutoSize = True
        Me.lblShipTime.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblShipTime.ForeColor = System.Drawing.Color.Blue
        Me.lblShipTime.Location = New System.Drawing.Point(467, 33)
        Me.lblShipTime.Name = "lblShipTime"
        Me.lblShipTime.Size = New System.Drawing.Size(80, 17)
        Me.lblShipTime.TabIndex = 31
        Me.lblShipTime.Text = "交貨時間:"
        '
        'txtShipDate
        '
        Me.txtShipDate.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipDate.Location = New System.Drawing.Point(326, 27)
        Me.txtShipDate.Name = "txtShipDate"
        Me.txtShipDate.Size = New System.Drawing.Size(132, 28)
        Me.txtShipDate.TabIndex = 27
        '
        'lblShipDate
        '
        Me.lblShipDate.AutoSize = True
        Me.lblShipDate.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblShipDate.ForeColor = System.Drawing.Color.Blue
        Me.lblShipDate.Location = New System.Drawing.Point(246, 34)
        Me.lblShipDate.Name = "lblShipDate"
        Me.lblShipDate.Size = New System.Drawing.Size(80, 17)
        Me.lblShipDate.TabIndex = 30
        Me.lblShipDate.Text = "交貨日期:"
        '
        'fgItem
        '
        Me.fgItem.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgItem.ExtendLastCol = True
        Me.fgItem.FixedCols = 0
        Me.fgItem.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgItem.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgItem.Location = New System.Drawing.Point(12, 224)
        Me.fgItem.Name = "fgItem"
        Me.fgItem.NodeClosedPicture = Nothing
        Me.fgItem.NodeOpenPicture = Nothing
        Me.fgItem.OutlineCol = -1
        Me.fgItem.RowHeightMin = 30
        Me.fgItem.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionFree
        Me.fgItem.Size = New System.Drawing.Size(857, 341)
        Me.fgItem.StyleInfo = resources.GetString("fgItem.StyleInfo")
        Me.fgItem.TabIndex = 25
        Me.fgItem.TreeColor = System.Drawing.Color.DarkGray
        Me.fgItem.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, True)
        '
        'fmMDOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 738)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmMDOrder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmMDOrder"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage.ResumeLayout(False)
        Me.pag1.ResumeLayout(False)
        Me.pag1.PerformLayout()
        Me.pag2.ResumeLayout(False)
        CType(Me.fgSumItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag3.ResumeLayout(False)
        Me.pag3.PerformLayout()
        CType(Me.fgItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
