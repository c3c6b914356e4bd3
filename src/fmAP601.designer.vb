Partial Class fmAP601
    Inherits System.Windows.Forms.Form

    'NOTE: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmAP601))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblUserID = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblProgID = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.TabPage = New C1.Win.C1Command.C1DockingTab()
        Me.pag1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtInvTypeDscp = New System.Windows.Forms.TextBox()
        Me.txtOrderTypeDscp = New System.Windows.Forms.TextBox()
        Me.txtShipAddr2 = New System.Windows.Forms.TextBox()
        Me.txtShipAddr1 = New System.Windows.Forms.TextBox()
        Me.lblOrderType = New System.Windows.Forms.Label()
        Me.txtAddr2 = New System.Windows.Forms.TextBox()
        Me.lblINVType = New System.Windows.Forms.Label()
        Me.txtAddr1 = New System.Windows.Forms.TextBox()
        Me.txtINVCustName = New System.Windows.Forms.TextBox()
        Me.lblINVCustName = New System.Windows.Forms.Label()
        Me.txtUpdUserID = New System.Windows.Forms.TextBox()
        Me.txtOrderType = New System.Windows.Forms.TextBox()
        Me.txtUBNo = New System.Windows.Forms.TextBox()
        Me.lblUBNo = New System.Windows.Forms.Label()
        Me.txtINVType = New System.Windows.Forms.TextBox()
        Me.lblUpdUserID = New System.Windows.Forms.Label()
        Me.txtShipAddr = New System.Windows.Forms.TextBox()
        Me.txtShipZIP = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.txtShipTEL2 = New System.Windows.Forms.TextBox()
        Me.lblShipTEL2 = New System.Windows.Forms.Label()
        Me.txtShipTEL1 = New System.Windows.Forms.TextBox()
        Me.lblShipTEL1 = New System.Windows.Forms.Label()
        Me.txtShipCustName = New System.Windows.Forms.TextBox()
        Me.lblShipCustName = New System.Windows.Forms.Label()
        Me.txtPayType = New System.Windows.Forms.TextBox()
        Me.lblPayType = New System.Windows.Forms.Label()
        Me.txtSourceID = New System.Windows.Forms.TextBox()
        Me.lblSourceID = New System.Windows.Forms.Label()
        Me.txtOrderNo = New System.Windows.Forms.TextBox()
        Me.lblOrderNo = New System.Windows.Forms.Label()
        Me.txtAmt = New System.Windows.Forms.TextBox()
        Me.lblAmt = New System.Windows.Forms.Label()
        Me.txtPayedAmt = New System.Windows.Forms.TextBox()
        Me.lblPayedAmt = New System.Windows.Forms.Label()
        Me.chkClearMark = New System.Windows.Forms.CheckBox()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtAddr = New System.Windows.Forms.TextBox()
        Me.txtZIP = New System.Windows.Forms.TextBox()
        Me.lblAddr = New System.Windows.Forms.Label()
        Me.txtTEL2 = New System.Windows.Forms.TextBox()
        Me.txtTEL1 = New System.Windows.Forms.TextBox()
        Me.lblTEL2 = New System.Windows.Forms.Label()
        Me.lblTEL1 = New System.Windows.Forms.Label()
        Me.cmdCustTitle = New System.Windows.Forms.Button()
        Me.txtShipTerm = New System.Windows.Forms.TextBox()
        Me.txtShipTime = New System.Windows.Forms.TextBox()
        Me.lblShipTerm = New System.Windows.Forms.Label()
        Me.lblShipTime = New System.Windows.Forms.Label()
        Me.txtCustName = New System.Windows.Forms.TextBox()
        Me.txtVIPNo = New System.Windows.Forms.TextBox()
        Me.lblCustName = New System.Windows.Forms.Label()
        Me.lblVIPNo = New System.Windows.Forms.Label()
        Me.txtShipDate = New System.Windows.Forms.TextBox()
        Me.txtOrderDate = New System.Windows.Forms.TextBox()
        Me.lblShipDate = New System.Windows.Forms.Label()
        Me.lblOrderDate = New System.Windows.Forms.Label()
        Me.tabItem = New C1.Win.C1Command.C1DockingTab()
        Me.pagItem1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdUpdS2Item = New System.Windows.Forms.Button()
        Me.cmdSetOldPrice = New System.Windows.Forms.Button()
        Me.cmdAddItem = New System.Windows.Forms.Button()
        Me.cmdDelItem = New System.Windows.Forms.Button()
        Me.cmdCustSign = New System.Windows.Forms.Button()
        Me.cmdNewCust = New System.Windows.Forms.Button()
        Me.cmdEdit1 = New System.Windows.Forms.Button()
        Me.cmdEdit2 = New System.Windows.Forms.Button()
        Me.fgItem = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pagItem2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtStoreID = New System.Windows.Forms.TextBox()
        Me.lblStoreID = New System.Windows.Forms.Label()
        Me.lblAreaCode = New System.Windows.Forms.Label()
        Me.txtAreaCode = New System.Windows.Forms.TextBox()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.txtRNo = New System.Windows.Forms.TextBox()
        Me.txtINVMark = New System.Windows.Forms.TextBox()
        Me.lblINVMark = New System.Windows.Forms.Label()
        Me.txtMiscAmt = New System.Windows.Forms.TextBox()
        Me.lblMiscAmt = New System.Windows.Forms.Label()
        Me.txtUpdDate = New System.Windows.Forms.TextBox()
        Me.txtRemark = New System.Windows.Forms.TextBox()
        Me.txtFileDate = New System.Windows.Forms.TextBox()
        Me.lblRemark = New System.Windows.Forms.Label()
        Me.lbl07 = New System.Windows.Forms.Label()
        Me.lbl06 = New System.Windows.Forms.Label()
        Me.pag2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdMDOrder = New System.Windows.Forms.Button()
        Me.checkPrintInvM = New System.Windows.Forms.CheckBox()
        Me.cmdPrintInv = New System.Windows.Forms.Button()
        Me.cmdFactoryID = New System.Windows.Forms.Button()
        Me.cmdTM88List = New System.Windows.Forms.Button()
        Me.cmdPrintOrderList2 = New System.Windows.Forms.Button()
        Me.cmdPrintOrderList = New System.Windows.Forms.Button()
        Me.fgList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.pag3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdSendOrder = New System.Windows.Forms.Button()
        Me.fgFile = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdSelectPODir = New System.Windows.Forms.Button()
        Me.textSendDir = New System.Windows.Forms.TextBox()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.pag4 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.txtM1Printer = New System.Windows.Forms.TextBox()
        Me.cmdSetM1Printer = New System.Windows.Forms.Button()
        Me.cmdInitCode = New System.Windows.Forms.Button()
        Me.chkNoPrintS2Item = New System.Windows.Forms.CheckBox()
        Me.chkPrintSign = New System.Windows.Forms.CheckBox()
        Me.chkAutoCustNo = New System.Windows.Forms.CheckBox()
        Me.chkT88OrderNoCopy = New System.Windows.Forms.CheckBox()
        Me.chkAutoSendPO = New System.Windows.Forms.CheckBox()
        Me.chkPrintOrderM1 = New System.Windows.Forms.CheckBox()
        Me.chkPrintByTM = New System.Windows.Forms.CheckBox()
        Me.chkUnlockSourceID = New System.Windows.Forms.CheckBox()
        Me.pnlCmd = New System.Windows.Forms.Panel()
        Me.cmdCopyPO = New System.Windows.Forms.Button()
        Me.cmdPrintOrder = New System.Windows.Forms.Button()
        Me.cmdLast = New System.Windows.Forms.Button()
        Me.cmdFirst = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdExec = New System.Windows.Forms.Button()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdQuery = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdPrevious = New System.Windows.Forms.Button()
        Me.cmdAddnew = New System.Windows.Forms.Button()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage.SuspendLayout()
        Me.pag1.SuspendLayout()
        CType(Me.tabItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabItem.SuspendLayout()
        Me.pagItem1.SuspendLayout()
        CType(Me.fgItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagItem2.SuspendLayout()
        Me.pag2.SuspendLayout()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pag3.SuspendLayout()
        CType(Me.fgFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.pag4.SuspendLayout()
        Me.pnlCmd.SuspendLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.CausesValidation = False
        Me.pnlBottom.Controls.Add(Me.lblUserID)
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.lblMode)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 695)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(952, 41)
        Me.pnlBottom.TabIndex = 1
        '
        'lblUserID
        '
        Me.lblUserID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserID.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblUserID.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblUserID.Location = New System.Drawing.Point(741, 9)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(98, 26)
        Me.lblUserID.TabIndex = 16
        Me.lblUserID.Text = "UserID"
        Me.lblUserID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(174, 3)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(557, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(9, 9)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(146, 26)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.CausesValidation = False
        Me.cmdExit.Location = New System.Drawing.Point(850, 1)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(89, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "結束"
        Me.cmdExit.UseVisualStyleBackColor = True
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
        Me.pnlTop.Size = New System.Drawing.Size(952, 40)
        Me.pnlTop.TabIndex = 2
        '
        'lblDate
        '
        Me.lblDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDate.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(817, 6)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(130, 26)
        Me.lblDate.TabIndex = 2
        Me.lblDate.Text = "2014-09-11"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProgID
        '
        Me.lblProgID.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblProgID.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgID.Location = New System.Drawing.Point(3, 6)
        Me.lblProgID.Name = "lblProgID"
        Me.lblProgID.Size = New System.Drawing.Size(110, 26)
        Me.lblProgID.TabIndex = 1
        Me.lblProgID.Text = "AP601"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(313, 2)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(300, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "訂單管理作業"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.TabPage)
        Me.pnlMain.Controls.Add(Me.pnlCmd)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(952, 696)
        Me.pnlMain.TabIndex = 3
        '
        'TabPage
        '
        Me.TabPage.Controls.Add(Me.pag1)
        Me.TabPage.Controls.Add(Me.pag2)
        Me.TabPage.Controls.Add(Me.pag3)
        Me.TabPage.Controls.Add(Me.pag4)
        Me.TabPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPage.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage.Location = New System.Drawing.Point(0, 0)
        Me.TabPage.Name = "TabPage"
        Me.TabPage.Size = New System.Drawing.Size(860, 696)
        Me.TabPage.TabIndex = 13
        Me.TabPage.TabsCanFocus = False
        Me.TabPage.TabsSpacing = 1
        Me.TabPage.TabStyle = CType(4, C1.Win.C1Command.TabStyleEnum)
        Me.TabPage.VisualStyleBase = CType(11, C1.Win.C1Command.VisualStyle)
        '
        'pag1
        '
        Me.pag1.CaptionText = "TabPage1"
        Me.pag1.Controls.Add(Me.Label2)
        Me.pag1.Controls.Add(Me.txtInvTypeDscp)
        Me.pag1.Controls.Add(Me.txtOrderTypeDscp)
        Me.pag1.Controls.Add(Me.txtShipAddr2)
        Me.pag1.Controls.Add(Me.txtShipAddr1)
        Me.pag1.Controls.Add(Me.lblOrderType)
        Me.pag1.Controls.Add(Me.txtAddr2)
        Me.pag1.Controls.Add(Me.lblINVType)
        Me.pag1.Controls.Add(Me.txtAddr1)
        Me.pag1.Controls.Add(Me.txtINVCustName)
        Me.pag1.Controls.Add(Me.lblINVCustName)
        Me.pag1.Controls.Add(Me.txtUpdUserID)
        Me.pag1.Controls.Add(Me.txtOrderType)
        Me.pag1.Controls.Add(Me.txtUBNo)
        Me.pag1.Controls.Add(Me.lblUBNo)
        Me.pag1.Controls.Add(Me.txtINVType)
        Me.pag1.Controls.Add(Me.lblUpdUserID)
        Me.pag1.Controls.Add(Me.txtShipAddr)
        Me.pag1.Controls.Add(Me.txtShipZIP)
        Me.pag1.Controls.Add(Me.Label1)
        Me.pag1.Controls.Add(Me.txtUserID)
        Me.pag1.Controls.Add(Me.txtShipTEL2)
        Me.pag1.Controls.Add(Me.lblShipTEL2)
        Me.pag1.Controls.Add(Me.txtShipTEL1)
        Me.pag1.Controls.Add(Me.lblShipTEL1)
        Me.pag1.Controls.Add(Me.txtShipCustName)
        Me.pag1.Controls.Add(Me.lblShipCustName)
        Me.pag1.Controls.Add(Me.txtPayType)
        Me.pag1.Controls.Add(Me.lblPayType)
        Me.pag1.Controls.Add(Me.txtSourceID)
        Me.pag1.Controls.Add(Me.lblSourceID)
        Me.pag1.Controls.Add(Me.txtOrderNo)
        Me.pag1.Controls.Add(Me.lblOrderNo)
        Me.pag1.Controls.Add(Me.txtAmt)
        Me.pag1.Controls.Add(Me.lblAmt)
        Me.pag1.Controls.Add(Me.txtPayedAmt)
        Me.pag1.Controls.Add(Me.lblPayedAmt)
        Me.pag1.Controls.Add(Me.chkClearMark)
        Me.pag1.Controls.Add(Me.txtStatus)
        Me.pag1.Controls.Add(Me.lblStatus)
        Me.pag1.Controls.Add(Me.txtAddr)
        Me.pag1.Controls.Add(Me.txtZIP)
        Me.pag1.Controls.Add(Me.lblAddr)
        Me.pag1.Controls.Add(Me.txtTEL2)
        Me.pag1.Controls.Add(Me.txtTEL1)
        Me.pag1.Controls.Add(Me.lblTEL2)
        Me.pag1.Controls.Add(Me.lblTEL1)
        Me.pag1.Controls.Add(Me.cmdCustTitle)
        Me.pag1.Controls.Add(Me.txtShipTerm)
        Me.pag1.Controls.Add(Me.txtShipTime)
        Me.pag1.Controls.Add(Me.lblShipTerm)
        Me.pag1.Controls.Add(Me.lblShipTime)
        Me.pag1.Controls.Add(Me.txtCustName)
        Me.pag1.Controls.Add(Me.txtVIPNo)
        Me.pag1.Controls.Add(Me.lblCustName)
        Me.pag1.Controls.Add(Me.lblVIPNo)
        Me.pag1.Controls.Add(Me.txtShipDate)
        Me.pag1.Controls.Add(Me.txtOrderDate)
        Me.pag1.Controls.Add(Me.lblShipDate)
        Me.pag1.Controls.Add(Me.lblOrderDate)
        Me.pag1.Controls.Add(Me.tabItem)
        Me.pag1.Controls.Add(Me.txtUpdDate)
        Me.pag1.Controls.Add(Me.txtRemark)
        Me.pag1.Controls.Add(Me.txtFileDate)
        Me.pag1.Controls.Add(Me.lblRemark)
        Me.pag1.Controls.Add(Me.lbl07)
        Me.pag1.Controls.Add(Me.lbl06)
        Me.pag1.Location = New System.Drawing.Point(1, 35)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(858, 660)
        Me.pag1.TabIndex = 0
        Me.pag1.TabStop = False
        Me.pag1.Text = "資料明細"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.Label2.Location = New System.Drawing.Point(621, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 16)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "接單人:"
        '
        'txtInvTypeDscp
        '
        Me.txtInvTypeDscp.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtInvTypeDscp.Location = New System.Drawing.Point(128, 248)
        Me.txtInvTypeDscp.Name = "txtInvTypeDscp"
        Me.txtInvTypeDscp.Size = New System.Drawing.Size(98, 28)
        Me.txtInvTypeDscp.TabIndex = 85
        Me.txtInvTypeDscp.TabStop = False
        '
        'txtOrderTypeDscp
        '
        Me.txtOrderTypeDscp.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtOrderTypeDscp.Location = New System.Drawing.Point(754, 248)
        Me.txtOrderTypeDscp.Name = "txtOrderTypeDscp"
        Me.txtOrderTypeDscp.Size = New System.Drawing.Size(96, 28)
        Me.txtOrderTypeDscp.TabIndex = 84
        Me.txtOrderTypeDscp.TabStop = False
        '
        'txtShipAddr2
        '
        Me.txtShipAddr2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipAddr2.Location = New System.Drawing.Point(217, 175)
        Me.txtShipAddr2.Name = "txtShipAddr2"
        Me.txtShipAddr2.Size = New System.Drawing.Size(65, 28)
        Me.txtShipAddr2.TabIndex = 83
        Me.txtShipAddr2.TabStop = False
        Me.txtShipAddr2.Text = "台南市"
        '
        'txtShipAddr1
        '
        Me.txtShipAddr1.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipAddr1.Location = New System.Drawing.Point(151, 175)
        Me.txtShipAddr1.Name = "txtShipAddr1"
        Me.txtShipAddr1.Size = New System.Drawing.Size(65, 28)
        Me.txtShipAddr1.TabIndex = 82
        Me.txtShipAddr1.TabStop = False
        Me.txtShipAddr1.Text = "台南市"
        '
        'lblOrderType
        '
        Me.lblOrderType.AutoSize = True
        Me.lblOrderType.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lblOrderType.Location = New System.Drawing.Point(633, 254)
        Me.lblOrderType.Name = "lblOrderType"
        Me.lblOrderType.Size = New System.Drawing.Size(76, 16)
        Me.lblOrderType.TabIndex = 67
        Me.lblOrderType.Text = "訂單類型:"
        '
        'txtAddr2
        '
        Me.txtAddr2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtAddr2.Location = New System.Drawing.Point(217, 71)
        Me.txtAddr2.Name = "txtAddr2"
        Me.txtAddr2.Size = New System.Drawing.Size(65, 28)
        Me.txtAddr2.TabIndex = 81
        Me.txtAddr2.TabStop = False
        Me.txtAddr2.Text = "台南市"
        '
        'lblINVType
        '
        Me.lblINVType.AutoSize = True
        Me.lblINVType.Font = New System.Drawing.Font("新細明體", 11.5!)
        Me.lblINVType.Location = New System.Drawing.Point(10, 254)
        Me.lblINVType.Name = "lblINVType"
        Me.lblINVType.Size = New System.Drawing.Size(76, 16)
        Me.lblINVType.TabIndex = 43
        Me.lblINVType.Text = "發票類型:"
        '
        'txtAddr1
        '
        Me.txtAddr1.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtAddr1.Location = New System.Drawing.Point(151, 71)
        Me.txtAddr1.Name = "txtAddr1"
        Me.txtAddr1.Size = New System.Drawing.Size(65, 28)
        Me.txtAddr1.TabIndex = 80
        Me.txtAddr1.TabStop = False
        Me.txtAddr1.Text = "台南市"
        '
        'txtINVCustName
        '
        Me.txtINVCustName.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtINVCustName.Location = New System.Drawing.Point(477, 248)
        Me.txtINVCustName.Name = "txtINVCustName"
        Me.txtINVCustName.Size = New System.Drawing.Size(150, 28)
        Me.txtINVCustName.TabIndex = 59
        '
        'lblINVCustName
        '
        Me.lblINVCustName.AutoSize = True
        Me.lblINVCustName.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblINVCustName.Location = New System.Drawing.Point(391, 253)
        Me.lblINVCustName.Name = "lblINVCustName"
        Me.lblINVCustName.Size = New System.Drawing.Size(80, 17)
        Me.lblINVCustName.TabIndex = 58
        Me.lblINVCustName.Text = "發票抬頭:"
        '
        'txtUpdUserID
        '
        Me.txtUpdUserID.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtUpdUserID.Location = New System.Drawing.Point(557, 281)
        Me.txtUpdUserID.Name = "txtUpdUserID"
        Me.txtUpdUserID.Size = New System.Drawing.Size(217, 28)
        Me.txtUpdUserID.TabIndex = 79
        Me.txtUpdUserID.TabStop = False
        '
        'txtOrderType
        '
        Me.txtOrderType.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtOrderType.Location = New System.Drawing.Point(714, 248)
        Me.txtOrderType.Name = "txtOrderType"
        Me.txtOrderType.Size = New System.Drawing.Size(34, 28)
        Me.txtOrderType.TabIndex = 68
        '
        'txtUBNo
        '
        Me.txtUBNo.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtUBNo.Location = New System.Drawing.Point(286, 247)
        Me.txtUBNo.Name = "txtUBNo"
        Me.txtUBNo.Size = New System.Drawing.Size(89, 28)
        Me.txtUBNo.TabIndex = 64
        '
        'lblUBNo
        '
        Me.lblUBNo.AutoSize = True
        Me.lblUBNo.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblUBNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblUBNo.Location = New System.Drawing.Point(235, 253)
        Me.lblUBNo.Name = "lblUBNo"
        Me.lblUBNo.Size = New System.Drawing.Size(46, 17)
        Me.lblUBNo.TabIndex = 63
        Me.lblUBNo.Text = "統編:"
        '
        'txtINVType
        '
        Me.txtINVType.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtINVType.Location = New System.Drawing.Point(90, 248)
        Me.txtINVType.Name = "txtINVType"
        Me.txtINVType.Size = New System.Drawing.Size(32, 28)
        Me.txtINVType.TabIndex = 44
        '
        'lblUpdUserID
        '
        Me.lblUpdUserID.AutoSize = True
        Me.lblUpdUserID.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblUpdUserID.Location = New System.Drawing.Point(475, 287)
        Me.lblUpdUserID.Name = "lblUpdUserID"
        Me.lblUpdUserID.Size = New System.Drawing.Size(80, 17)
        Me.lblUpdUserID.TabIndex = 78
        Me.lblUpdUserID.Text = "交易記錄:"
        '
        'txtShipAddr
        '
        Me.txtShipAddr.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipAddr.Location = New System.Drawing.Point(285, 175)
        Me.txtShipAddr.Name = "txtShipAddr"
        Me.txtShipAddr.Size = New System.Drawing.Size(459, 28)
        Me.txtShipAddr.TabIndex = 20
        '
        'txtShipZIP
        '
        Me.txtShipZIP.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipZIP.Location = New System.Drawing.Point(90, 175)
        Me.txtShipZIP.Name = "txtShipZIP"
        Me.txtShipZIP.Size = New System.Drawing.Size(55, 28)
        Me.txtShipZIP.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.Label1.Location = New System.Drawing.Point(6, 180)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 17)
        Me.Label1.TabIndex = 73
        Me.Label1.Text = "收貨地址:"
        '
        'txtUserID
        '
        Me.txtUserID.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtUserID.Location = New System.Drawing.Point(687, 209)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(87, 28)
        Me.txtUserID.TabIndex = 21
        '
        'txtShipTEL2
        '
        Me.txtShipTEL2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipTEL2.Location = New System.Drawing.Point(470, 139)
        Me.txtShipTEL2.Name = "txtShipTEL2"
        Me.txtShipTEL2.Size = New System.Drawing.Size(127, 28)
        Me.txtShipTEL2.TabIndex = 17
        '
        'lblShipTEL2
        '
        Me.lblShipTEL2.AutoSize = True
        Me.lblShipTEL2.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblShipTEL2.ForeColor = System.Drawing.Color.Blue
        Me.lblShipTEL2.Location = New System.Drawing.Point(415, 143)
        Me.lblShipTEL2.Name = "lblShipTEL2"
        Me.lblShipTEL2.Size = New System.Drawing.Size(46, 17)
        Me.lblShipTEL2.TabIndex = 69
        Me.lblShipTEL2.Text = "手機:"
        '
        'txtShipTEL1
        '
        Me.txtShipTEL1.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipTEL1.Location = New System.Drawing.Point(286, 139)
        Me.txtShipTEL1.Name = "txtShipTEL1"
        Me.txtShipTEL1.Size = New System.Drawing.Size(127, 28)
        Me.txtShipTEL1.TabIndex = 16
        '
        'lblShipTEL1
        '
        Me.lblShipTEL1.AutoSize = True
        Me.lblShipTEL1.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblShipTEL1.ForeColor = System.Drawing.Color.Blue
        Me.lblShipTEL1.Location = New System.Drawing.Point(228, 143)
        Me.lblShipTEL1.Name = "lblShipTEL1"
        Me.lblShipTEL1.Size = New System.Drawing.Size(46, 17)
        Me.lblShipTEL1.TabIndex = 67
        Me.lblShipTEL1.Text = "電話:"
        '
        'txtShipCustName
        '
        Me.txtShipCustName.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipCustName.Location = New System.Drawing.Point(90, 139)
        Me.txtShipCustName.Name = "txtShipCustName"
        Me.txtShipCustName.Size = New System.Drawing.Size(136, 28)
        Me.txtShipCustName.TabIndex = 15
        '
        'lblShipCustName
        '
        Me.lblShipCustName.AutoSize = True
        Me.lblShipCustName.Font = New System.Drawing.Font("新細明體", 12.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblShipCustName.ForeColor = System.Drawing.Color.Blue
        Me.lblShipCustName.Location = New System.Drawing.Point(24, 145)
        Me.lblShipCustName.Name = "lblShipCustName"
        Me.lblShipCustName.Size = New System.Drawing.Size(63, 17)
        Me.lblShipCustName.TabIndex = 65
        Me.lblShipCustName.Text = "收貨人:"
        '
        'txtPayType
        '
        Me.txtPayType.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtPayType.Location = New System.Drawing.Point(586, 106)
        Me.txtPayType.Name = "txtPayType"
        Me.txtPayType.Size = New System.Drawing.Size(65, 28)
        Me.txtPayType.TabIndex = 14
        '
        'lblPayType
        '
        Me.lblPayType.AutoSize = True
        Me.lblPayType.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblPayType.ForeColor = System.Drawing.Color.Blue
        Me.lblPayType.Location = New System.Drawing.Point(517, 113)
        Me.lblPayType.Name = "lblPayType"
        Me.lblPayType.Size = New System.Drawing.Size(63, 17)
        Me.lblPayType.TabIndex = 60
        Me.lblPayType.Text = "付款別:"
        '
        'txtSourceID
        '
        Me.txtSourceID.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtSourceID.Location = New System.Drawing.Point(706, 139)
        Me.txtSourceID.Name = "txtSourceID"
        Me.txtSourceID.Size = New System.Drawing.Size(82, 28)
        Me.txtSourceID.TabIndex = 18
        Me.txtSourceID.TabStop = False
        '
        'lblSourceID
        '
        Me.lblSourceID.AutoSize = True
        Me.lblSourceID.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblSourceID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSourceID.Location = New System.Drawing.Point(639, 144)
        Me.lblSourceID.Name = "lblSourceID"
        Me.lblSourceID.Size = New System.Drawing.Size(63, 17)
        Me.lblSourceID.TabIndex = 56
        Me.lblSourceID.Text = "來源別:"
        '
        'txtOrderNo
        '
        Me.txtOrderNo.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtOrderNo.Location = New System.Drawing.Point(90, 105)
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.txtOrderNo.Size = New System.Drawing.Size(113, 28)
        Me.txtOrderNo.TabIndex = 11
        Me.txtOrderNo.TabStop = False
        '
        'lblOrderNo
        '
        Me.lblOrderNo.AutoSize = True
        Me.lblOrderNo.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblOrderNo.Location = New System.Drawing.Point(8, 110)
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Size = New System.Drawing.Size(80, 17)
        Me.lblOrderNo.TabIndex = 54
        Me.lblOrderNo.Text = "訂單編號:"
        '
        'txtAmt
        '
        Me.txtAmt.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtAmt.Location = New System.Drawing.Point(427, 105)
        Me.txtAmt.Name = "txtAmt"
        Me.txtAmt.Size = New System.Drawing.Size(74, 28)
        Me.txtAmt.TabIndex = 13
        Me.txtAmt.TabStop = False
        '
        'lblAmt
        '
        Me.lblAmt.AutoSize = True
        Me.lblAmt.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblAmt.Location = New System.Drawing.Point(363, 111)
        Me.lblAmt.Name = "lblAmt"
        Me.lblAmt.Size = New System.Drawing.Size(63, 17)
        Me.lblAmt.TabIndex = 48
        Me.lblAmt.Text = "總金額:"
        '
        'txtPayedAmt
        '
        Me.txtPayedAmt.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtPayedAmt.Location = New System.Drawing.Point(285, 105)
        Me.txtPayedAmt.Name = "txtPayedAmt"
        Me.txtPayedAmt.Size = New System.Drawing.Size(74, 28)
        Me.txtPayedAmt.TabIndex = 12
        '
        'lblPayedAmt
        '
        Me.lblPayedAmt.AutoSize = True
        Me.lblPayedAmt.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblPayedAmt.ForeColor = System.Drawing.Color.Blue
        Me.lblPayedAmt.Location = New System.Drawing.Point(235, 111)
        Me.lblPayedAmt.Name = "lblPayedAmt"
        Me.lblPayedAmt.Size = New System.Drawing.Size(46, 17)
        Me.lblPayedAmt.TabIndex = 46
        Me.lblPayedAmt.Text = "訂金:"
        '
        'chkClearMark
        '
        Me.chkClearMark.AutoSize = True
        Me.chkClearMark.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkClearMark.Font = New System.Drawing.Font("Tahoma", 11.5!)
        Me.chkClearMark.Location = New System.Drawing.Point(765, 180)
        Me.chkClearMark.Name = "chkClearMark"
        Me.chkClearMark.Size = New System.Drawing.Size(76, 23)
        Me.chkClearMark.TabIndex = 42
        Me.chkClearMark.TabStop = False
        Me.chkClearMark.Text = "已付清"
        Me.chkClearMark.UseVisualStyleBackColor = False
        '
        'txtStatus
        '
        Me.txtStatus.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtStatus.Location = New System.Drawing.Point(730, 106)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(74, 28)
        Me.txtStatus.TabIndex = 30
        Me.txtStatus.TabStop = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblStatus.ForeColor = System.Drawing.Color.Blue
        Me.lblStatus.Location = New System.Drawing.Point(678, 112)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(46, 17)
        Me.lblStatus.TabIndex = 40
        Me.lblStatus.Text = "狀態:"
        '
        'txtAddr
        '
        Me.txtAddr.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtAddr.Location = New System.Drawing.Point(285, 71)
        Me.txtAddr.Name = "txtAddr"
        Me.txtAddr.Size = New System.Drawing.Size(460, 28)
        Me.txtAddr.TabIndex = 10
        '
        'txtZIP
        '
        Me.txtZIP.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtZIP.Location = New System.Drawing.Point(90, 71)
        Me.txtZIP.Name = "txtZIP"
        Me.txtZIP.Size = New System.Drawing.Size(55, 28)
        Me.txtZIP.TabIndex = 9
        Me.txtZIP.Text = "12345"
        '
        'lblAddr
        '
        Me.lblAddr.AutoSize = True
        Me.lblAddr.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblAddr.Location = New System.Drawing.Point(38, 77)
        Me.lblAddr.Name = "lblAddr"
        Me.lblAddr.Size = New System.Drawing.Size(46, 17)
        Me.lblAddr.TabIndex = 35
        Me.lblAddr.Text = "地址:"
        '
        'txtTEL2
        '
        Me.txtTEL2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtTEL2.Location = New System.Drawing.Point(674, 38)
        Me.txtTEL2.Name = "txtTEL2"
        Me.txtTEL2.Size = New System.Drawing.Size(144, 28)
        Me.txtTEL2.TabIndex = 8
        '
        'txtTEL1
        '
        Me.txtTEL1.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtTEL1.Location = New System.Drawing.Point(491, 39)
        Me.txtTEL1.Name = "txtTEL1"
        Me.txtTEL1.Size = New System.Drawing.Size(127, 28)
        Me.txtTEL1.TabIndex = 7
        '
        'lblTEL2
        '
        Me.lblTEL2.AutoSize = True
        Me.lblTEL2.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblTEL2.ForeColor = System.Drawing.Color.Blue
        Me.lblTEL2.Location = New System.Drawing.Point(624, 44)
        Me.lblTEL2.Name = "lblTEL2"
        Me.lblTEL2.Size = New System.Drawing.Size(46, 17)
        Me.lblTEL2.TabIndex = 32
        Me.lblTEL2.Text = "手機:"
        '
        'lblTEL1
        '
        Me.lblTEL1.AutoSize = True
        Me.lblTEL1.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblTEL1.ForeColor = System.Drawing.Color.Blue
        Me.lblTEL1.Location = New System.Drawing.Point(444, 43)
        Me.lblTEL1.Name = "lblTEL1"
        Me.lblTEL1.Size = New System.Drawing.Size(46, 17)
        Me.lblTEL1.TabIndex = 31
        Me.lblTEL1.Text = "電話:"
        '
        'cmdCustTitle
        '
        Me.cmdCustTitle.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.cmdCustTitle.Location = New System.Drawing.Point(397, 36)
        Me.cmdCustTitle.Name = "cmdCustTitle"
        Me.cmdCustTitle.Size = New System.Drawing.Size(43, 31)
        Me.cmdCustTitle.TabIndex = 30
        Me.cmdCustTitle.TabStop = False
        Me.cmdCustTitle.Text = "Mr."
        Me.cmdCustTitle.UseVisualStyleBackColor = True
        Me.cmdCustTitle.Visible = False
        '
        'txtShipTerm
        '
        Me.txtShipTerm.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipTerm.Location = New System.Drawing.Point(597, 8)
        Me.txtShipTerm.Name = "txtShipTerm"
        Me.txtShipTerm.Size = New System.Drawing.Size(73, 28)
        Me.txtShipTerm.TabIndex = 4
        '
        'txtShipTime
        '
        Me.txtShipTime.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipTime.Location = New System.Drawing.Point(429, 8)
        Me.txtShipTime.Name = "txtShipTime"
        Me.txtShipTime.Size = New System.Drawing.Size(82, 28)
        Me.txtShipTime.TabIndex = 3
        '
        'lblShipTerm
        '
        Me.lblShipTerm.AutoSize = True
        Me.lblShipTerm.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblShipTerm.ForeColor = System.Drawing.Color.Blue
        Me.lblShipTerm.Location = New System.Drawing.Point(517, 14)
        Me.lblShipTerm.Name = "lblShipTerm"
        Me.lblShipTerm.Size = New System.Drawing.Size(80, 17)
        Me.lblShipTerm.TabIndex = 26
        Me.lblShipTerm.Text = "交貨方式:"
        '
        'lblShipTime
        '
        Me.lblShipTime.AutoSize = True
        Me.lblShipTime.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblShipTime.ForeColor = System.Drawing.Color.Blue
        Me.lblShipTime.Location = New System.Drawing.Point(347, 13)
        Me.lblShipTime.Name = "lblShipTime"
        Me.lblShipTime.Size = New System.Drawing.Size(80, 17)
        Me.lblShipTime.TabIndex = 25
        Me.lblShipTime.Text = "交貨時間:"
        '
        'txtCustName
        '
        Me.txtCustName.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtCustName.Location = New System.Drawing.Point(257, 38)
        Me.txtCustName.Name = "txtCustName"
        Me.txtCustName.Size = New System.Drawing.Size(136, 28)
        Me.txtCustName.TabIndex = 6
        '
        'txtVIPNo
        '
        Me.txtVIPNo.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtVIPNo.Location = New System.Drawing.Point(89, 38)
        Me.txtVIPNo.Name = "txtVIPNo"
        Me.txtVIPNo.Size = New System.Drawing.Size(82, 28)
        Me.txtVIPNo.TabIndex = 5
        '
        'lblCustName
        '
        Me.lblCustName.AutoSize = True
        Me.lblCustName.Font = New System.Drawing.Font("新細明體", 12.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblCustName.ForeColor = System.Drawing.Color.Blue
        Me.lblCustName.Location = New System.Drawing.Point(177, 44)
        Me.lblCustName.Name = "lblCustName"
        Me.lblCustName.Size = New System.Drawing.Size(80, 17)
        Me.lblCustName.TabIndex = 22
        Me.lblCustName.Text = "客戶名稱:"
        '
        'lblVIPNo
        '
        Me.lblVIPNo.AutoSize = True
        Me.lblVIPNo.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblVIPNo.ForeColor = System.Drawing.Color.Blue
        Me.lblVIPNo.Location = New System.Drawing.Point(7, 43)
        Me.lblVIPNo.Name = "lblVIPNo"
        Me.lblVIPNo.Size = New System.Drawing.Size(80, 17)
        Me.lblVIPNo.TabIndex = 21
        Me.lblVIPNo.Text = "會員編號:"
        '
        'txtShipDate
        '
        Me.txtShipDate.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtShipDate.Location = New System.Drawing.Point(256, 7)
        Me.txtShipDate.Name = "txtShipDate"
        Me.txtShipDate.Size = New System.Drawing.Size(82, 28)
        Me.txtShipDate.TabIndex = 2
        '
        'txtOrderDate
        '
        Me.txtOrderDate.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtOrderDate.Location = New System.Drawing.Point(88, 7)
        Me.txtOrderDate.Name = "txtOrderDate"
        Me.txtOrderDate.Size = New System.Drawing.Size(82, 28)
        Me.txtOrderDate.TabIndex = 1
        '
        'lblShipDate
        '
        Me.lblShipDate.AutoSize = True
        Me.lblShipDate.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblShipDate.ForeColor = System.Drawing.Color.Blue
        Me.lblShipDate.Location = New System.Drawing.Point(176, 13)
        Me.lblShipDate.Name = "lblShipDate"
        Me.lblShipDate.Size = New System.Drawing.Size(80, 17)
        Me.lblShipDate.TabIndex = 18
        Me.lblShipDate.Text = "交貨日期:"
        '
        'lblOrderDate
        '
        Me.lblOrderDate.AutoSize = True
        Me.lblOrderDate.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblOrderDate.ForeColor = System.Drawing.Color.Blue
        Me.lblOrderDate.Location = New System.Drawing.Point(6, 12)
        Me.lblOrderDate.Name = "lblOrderDate"
        Me.lblOrderDate.Size = New System.Drawing.Size(80, 17)
        Me.lblOrderDate.TabIndex = 17
        Me.lblOrderDate.Text = "訂貨日期:"
        '
        'tabItem
        '
        Me.tabItem.Controls.Add(Me.pagItem1)
        Me.tabItem.Controls.Add(Me.pagItem2)
        Me.tabItem.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabItem.ItemSize = New System.Drawing.Size(120, 36)
        Me.tabItem.Location = New System.Drawing.Point(6, 315)
        Me.tabItem.Name = "tabItem"
        Me.tabItem.Size = New System.Drawing.Size(847, 303)
        Me.tabItem.TabIndex = 40
        Me.tabItem.TabsSpacing = 1
        Me.tabItem.TabStyle = CType(4, C1.Win.C1Command.TabStyleEnum)
        Me.tabItem.VisualStyleBase = CType(11, C1.Win.C1Command.VisualStyle)
        '
        'pagItem1
        '
        Me.pagItem1.CaptionText = "TabPage1"
        Me.pagItem1.Controls.Add(Me.cmdUpdS2Item)
        Me.pagItem1.Controls.Add(Me.cmdSetOldPrice)
        Me.pagItem1.Controls.Add(Me.cmdAddItem)
        Me.pagItem1.Controls.Add(Me.cmdDelItem)
        Me.pagItem1.Controls.Add(Me.cmdCustSign)
        Me.pagItem1.Controls.Add(Me.cmdNewCust)
        Me.pagItem1.Controls.Add(Me.cmdEdit1)
        Me.pagItem1.Controls.Add(Me.cmdEdit2)
        Me.pagItem1.Controls.Add(Me.fgItem)
        Me.pagItem1.Location = New System.Drawing.Point(1, 39)
        Me.pagItem1.Name = "pagItem1"
        Me.pagItem1.Size = New System.Drawing.Size(845, 263)
        Me.pagItem1.TabIndex = 0
        Me.pagItem1.Text = "訂單明細"
        '
        'cmdUpdS2Item
        '
        Me.cmdUpdS2Item.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdUpdS2Item.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdS2Item.Location = New System.Drawing.Point(734, 10)
        Me.cmdUpdS2Item.Name = "cmdUpdS2Item"
        Me.cmdUpdS2Item.Size = New System.Drawing.Size(97, 36)
        Me.cmdUpdS2Item.TabIndex = 29
        Me.cmdUpdS2Item.Text = "修正S2品項"
        Me.cmdUpdS2Item.UseVisualStyleBackColor = False
        Me.cmdUpdS2Item.Visible = False
        '
        'cmdSetOldPrice
        '
        Me.cmdSetOldPrice.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdSetOldPrice.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.cmdSetOldPrice.Location = New System.Drawing.Point(620, 10)
        Me.cmdSetOldPrice.Name = "cmdSetOldPrice"
        Me.cmdSetOldPrice.Size = New System.Drawing.Size(97, 36)
        Me.cmdSetOldPrice.TabIndex = 28
        Me.cmdSetOldPrice.Text = "歷史價格"
        Me.cmdSetOldPrice.UseVisualStyleBackColor = False
        Me.cmdSetOldPrice.Visible = False
        '
        'cmdAddItem
        '
        Me.cmdAddItem.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdAddItem.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.cmdAddItem.Location = New System.Drawing.Point(627, 209)
        Me.cmdAddItem.Name = "cmdAddItem"
        Me.cmdAddItem.Size = New System.Drawing.Size(97, 36)
        Me.cmdAddItem.TabIndex = 27
        Me.cmdAddItem.Text = "&E新增明細"
        Me.cmdAddItem.UseVisualStyleBackColor = False
        '
        'cmdDelItem
        '
        Me.cmdDelItem.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdDelItem.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.cmdDelItem.Location = New System.Drawing.Point(736, 209)
        Me.cmdDelItem.Name = "cmdDelItem"
        Me.cmdDelItem.Size = New System.Drawing.Size(97, 36)
        Me.cmdDelItem.TabIndex = 26
        Me.cmdDelItem.Text = "&K刪除明細"
        Me.cmdDelItem.UseVisualStyleBackColor = False
        '
        'cmdCustSign
        '
        Me.cmdCustSign.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdCustSign.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.cmdCustSign.Location = New System.Drawing.Point(627, 157)
        Me.cmdCustSign.Name = "cmdCustSign"
        Me.cmdCustSign.Size = New System.Drawing.Size(73, 43)
        Me.cmdCustSign.TabIndex = 25
        Me.cmdCustSign.Text = "簽名"
        Me.cmdCustSign.UseVisualStyleBackColor = False
        Me.cmdCustSign.Visible = False
        '
        'cmdNewCust
        '
        Me.cmdNewCust.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdNewCust.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.cmdNewCust.Location = New System.Drawing.Point(711, 161)
        Me.cmdNewCust.Name = "cmdNewCust"
        Me.cmdNewCust.Size = New System.Drawing.Size(123, 36)
        Me.cmdNewCust.TabIndex = 24
        Me.cmdNewCust.Text = "新增到客戶檔"
        Me.cmdNewCust.UseVisualStyleBackColor = False
        Me.cmdNewCust.Visible = False
        '
        'cmdEdit1
        '
        Me.cmdEdit1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdEdit1.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.cmdEdit1.Location = New System.Drawing.Point(682, 111)
        Me.cmdEdit1.Name = "cmdEdit1"
        Me.cmdEdit1.Size = New System.Drawing.Size(151, 36)
        Me.cmdEdit1.TabIndex = 23
        Me.cmdEdit1.Text = "收貨地址同客戶地址"
        Me.cmdEdit1.UseVisualStyleBackColor = False
        '
        'cmdEdit2
        '
        Me.cmdEdit2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdEdit2.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.cmdEdit2.Location = New System.Drawing.Point(681, 65)
        Me.cmdEdit2.Name = "cmdEdit2"
        Me.cmdEdit2.Size = New System.Drawing.Size(151, 36)
        Me.cmdEdit2.TabIndex = 22
        Me.cmdEdit2.Text = "收貨人同客戶"
        Me.cmdEdit2.UseVisualStyleBackColor = False
        '
        'fgItem
        '
        Me.fgItem.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgItem.ExtendLastCol = True
        Me.fgItem.FixedCols = 0
        Me.fgItem.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgItem.Location = New System.Drawing.Point(2, 10)
        Me.fgItem.Name = "fgItem"
        Me.fgItem.NodeClosedPicture = Nothing
        Me.fgItem.NodeOpenPicture = Nothing
        Me.fgItem.OutlineCol = -1
        Me.fgItem.RowHeightMin = 30
        Me.fgItem.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgItem.Size = New System.Drawing.Size(605, 234)
        Me.fgItem.StyleInfo = resources.GetString("fgItem.StyleInfo")
        Me.fgItem.TabIndex = 21
        Me.fgItem.TreeColor = System.Drawing.Color.DarkGray
        Me.fgItem.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'pagItem2
        '
        Me.pagItem2.Controls.Add(Me.txtStoreID)
        Me.pagItem2.Controls.Add(Me.lblStoreID)
        Me.pagItem2.Controls.Add(Me.lblAreaCode)
        Me.pagItem2.Controls.Add(Me.txtAreaCode)
        Me.pagItem2.Controls.Add(Me.lbl01)
        Me.pagItem2.Controls.Add(Me.txtRNo)
        Me.pagItem2.Controls.Add(Me.txtINVMark)
        Me.pagItem2.Controls.Add(Me.lblINVMark)
        Me.pagItem2.Controls.Add(Me.txtMiscAmt)
        Me.pagItem2.Controls.Add(Me.lblMiscAmt)
        Me.pagItem2.Location = New System.Drawing.Point(1, 39)
        Me.pagItem2.Name = "pagItem2"
        Me.pagItem2.Size = New System.Drawing.Size(845, 263)
        Me.pagItem2.TabIndex = 1
        Me.pagItem2.TabVisible = False
        Me.pagItem2.Text = "pagItem2"
        '
        'txtStoreID
        '
        Me.txtStoreID.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtStoreID.Location = New System.Drawing.Point(415, 133)
        Me.txtStoreID.Name = "txtStoreID"
        Me.txtStoreID.Size = New System.Drawing.Size(82, 28)
        Me.txtStoreID.TabIndex = 69
        '
        'lblStoreID
        '
        Me.lblStoreID.AutoSize = True
        Me.lblStoreID.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblStoreID.ForeColor = System.Drawing.Color.Blue
        Me.lblStoreID.Location = New System.Drawing.Point(348, 138)
        Me.lblStoreID.Name = "lblStoreID"
        Me.lblStoreID.Size = New System.Drawing.Size(63, 17)
        Me.lblStoreID.TabIndex = 70
        Me.lblStoreID.Text = "分店別:"
        '
        'lblAreaCode
        '
        Me.lblAreaCode.AutoSize = True
        Me.lblAreaCode.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblAreaCode.Location = New System.Drawing.Point(62, 180)
        Me.lblAreaCode.Name = "lblAreaCode"
        Me.lblAreaCode.Size = New System.Drawing.Size(63, 17)
        Me.lblAreaCode.TabIndex = 65
        Me.lblAreaCode.Text = "區域別:"
        '
        'txtAreaCode
        '
        Me.txtAreaCode.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtAreaCode.Location = New System.Drawing.Point(130, 176)
        Me.txtAreaCode.Name = "txtAreaCode"
        Me.txtAreaCode.Size = New System.Drawing.Size(94, 28)
        Me.txtAreaCode.TabIndex = 66
        '
        'lbl01
        '
        Me.lbl01.AutoSize = True
        Me.lbl01.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lbl01.Location = New System.Drawing.Point(51, 84)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(80, 17)
        Me.lbl01.TabIndex = 1
        Me.lbl01.Text = "記錄序號:"
        '
        'txtRNo
        '
        Me.txtRNo.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtRNo.Location = New System.Drawing.Point(133, 80)
        Me.txtRNo.Name = "txtRNo"
        Me.txtRNo.Size = New System.Drawing.Size(94, 28)
        Me.txtRNo.TabIndex = 8
        '
        'txtINVMark
        '
        Me.txtINVMark.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtINVMark.Location = New System.Drawing.Point(634, 42)
        Me.txtINVMark.Name = "txtINVMark"
        Me.txtINVMark.Size = New System.Drawing.Size(116, 28)
        Me.txtINVMark.TabIndex = 53
        '
        'lblINVMark
        '
        Me.lblINVMark.AutoSize = True
        Me.lblINVMark.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblINVMark.Location = New System.Drawing.Point(570, 42)
        Me.lblINVMark.Name = "lblINVMark"
        Me.lblINVMark.Size = New System.Drawing.Size(63, 17)
        Me.lblINVMark.TabIndex = 52
        Me.lblINVMark.Text = "訂金日:"
        '
        'txtMiscAmt
        '
        Me.txtMiscAmt.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtMiscAmt.Location = New System.Drawing.Point(626, 85)
        Me.txtMiscAmt.Name = "txtMiscAmt"
        Me.txtMiscAmt.Size = New System.Drawing.Size(74, 28)
        Me.txtMiscAmt.TabIndex = 51
        '
        'lblMiscAmt
        '
        Me.lblMiscAmt.AutoSize = True
        Me.lblMiscAmt.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblMiscAmt.Location = New System.Drawing.Point(576, 91)
        Me.lblMiscAmt.Name = "lblMiscAmt"
        Me.lblMiscAmt.Size = New System.Drawing.Size(46, 17)
        Me.lblMiscAmt.TabIndex = 50
        Me.lblMiscAmt.Text = "運費:"
        '
        'txtUpdDate
        '
        Me.txtUpdDate.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtUpdDate.Location = New System.Drawing.Point(320, 282)
        Me.txtUpdDate.Name = "txtUpdDate"
        Me.txtUpdDate.Size = New System.Drawing.Size(141, 28)
        Me.txtUpdDate.TabIndex = 33
        Me.txtUpdDate.TabStop = False
        '
        'txtRemark
        '
        Me.txtRemark.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtRemark.Location = New System.Drawing.Point(90, 210)
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(503, 28)
        Me.txtRemark.TabIndex = 22
        '
        'txtFileDate
        '
        Me.txtFileDate.Font = New System.Drawing.Font("Tahoma", 12.5!)
        Me.txtFileDate.Location = New System.Drawing.Point(90, 282)
        Me.txtFileDate.Name = "txtFileDate"
        Me.txtFileDate.Size = New System.Drawing.Size(144, 28)
        Me.txtFileDate.TabIndex = 32
        Me.txtFileDate.TabStop = False
        '
        'lblRemark
        '
        Me.lblRemark.AutoSize = True
        Me.lblRemark.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lblRemark.Location = New System.Drawing.Point(8, 215)
        Me.lblRemark.Name = "lblRemark"
        Me.lblRemark.Size = New System.Drawing.Size(80, 17)
        Me.lblRemark.TabIndex = 5
        Me.lblRemark.Text = "備註說明:"
        '
        'lbl07
        '
        Me.lbl07.AutoSize = True
        Me.lbl07.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lbl07.Location = New System.Drawing.Point(240, 288)
        Me.lbl07.Name = "lbl07"
        Me.lbl07.Size = New System.Drawing.Size(80, 17)
        Me.lbl07.TabIndex = 7
        Me.lbl07.Text = "修改日期:"
        '
        'lbl06
        '
        Me.lbl06.AutoSize = True
        Me.lbl06.Font = New System.Drawing.Font("新細明體", 12.5!)
        Me.lbl06.Location = New System.Drawing.Point(8, 287)
        Me.lbl06.Name = "lbl06"
        Me.lbl06.Size = New System.Drawing.Size(80, 17)
        Me.lbl06.TabIndex = 6
        Me.lbl06.Text = "建檔日期:"
        '
        'pag2
        '
        Me.pag2.Controls.Add(Me.cmdMDOrder)
        Me.pag2.Controls.Add(Me.checkPrintInvM)
        Me.pag2.Controls.Add(Me.cmdPrintInv)
        Me.pag2.Controls.Add(Me.cmdFactoryID)
        Me.pag2.Controls.Add(Me.cmdTM88List)
        Me.pag2.Controls.Add(Me.cmdPrintOrderList2)
        Me.pag2.Controls.Add(Me.cmdPrintOrderList)
        Me.pag2.Controls.Add(Me.fgList)
        Me.pag2.Location = New System.Drawing.Point(1, 35)
        Me.pag2.Name = "pag2"
        Me.pag2.Size = New System.Drawing.Size(858, 660)
        Me.pag2.TabIndex = 1
        Me.pag2.Text = "瀏覽"
        '
        'cmdMDOrder
        '
        Me.cmdMDOrder.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMDOrder.Location = New System.Drawing.Point(288, 568)
        Me.cmdMDOrder.Name = "cmdMDOrder"
        Me.cmdMDOrder.Size = New System.Drawing.Size(140, 38)
        Me.cmdMDOrder.TabIndex = 29
        Me.cmdMDOrder.Text = "分批交貨訂單作業"
        Me.cmdMDOrder.UseVisualStyleBackColor = True
        Me.cmdMDOrder.Visible = False
        '
        'checkPrintInvM
        '
        Me.checkPrintInvM.AutoSize = True
        Me.checkPrintInvM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.checkPrintInvM.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.checkPrintInvM.Location = New System.Drawing.Point(746, 582)
        Me.checkPrintInvM.Name = "checkPrintInvM"
        Me.checkPrintInvM.Size = New System.Drawing.Size(97, 25)
        Me.checkPrintInvM.TabIndex = 28
        Me.checkPrintInvM.Text = "連續列印"
        Me.checkPrintInvM.UseVisualStyleBackColor = False
        Me.checkPrintInvM.Visible = False
        '
        'cmdPrintInv
        '
        Me.cmdPrintInv.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdPrintInv.Location = New System.Drawing.Point(647, 569)
        Me.cmdPrintInv.Name = "cmdPrintInv"
        Me.cmdPrintInv.Size = New System.Drawing.Size(93, 38)
        Me.cmdPrintInv.TabIndex = 27
        Me.cmdPrintInv.Text = "發票列印"
        Me.cmdPrintInv.UseVisualStyleBackColor = True
        Me.cmdPrintInv.Visible = False
        '
        'cmdFactoryID
        '
        Me.cmdFactoryID.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdFactoryID.Location = New System.Drawing.Point(571, 569)
        Me.cmdFactoryID.Name = "cmdFactoryID"
        Me.cmdFactoryID.Size = New System.Drawing.Size(70, 38)
        Me.cmdFactoryID.TabIndex = 26
        Me.cmdFactoryID.Text = "工廠別"
        Me.cmdFactoryID.UseVisualStyleBackColor = True
        Me.cmdFactoryID.Visible = False
        '
        'cmdTM88List
        '
        Me.cmdTM88List.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdTM88List.Location = New System.Drawing.Point(449, 569)
        Me.cmdTM88List.Name = "cmdTM88List"
        Me.cmdTM88List.Size = New System.Drawing.Size(116, 38)
        Me.cmdTM88List.TabIndex = 25
        Me.cmdTM88List.Text = "出貨單(T88)"
        Me.cmdTM88List.UseVisualStyleBackColor = True
        Me.cmdTM88List.Visible = False
        '
        'cmdPrintOrderList2
        '
        Me.cmdPrintOrderList2.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdPrintOrderList2.Location = New System.Drawing.Point(129, 569)
        Me.cmdPrintOrderList2.Name = "cmdPrintOrderList2"
        Me.cmdPrintOrderList2.Size = New System.Drawing.Size(111, 38)
        Me.cmdPrintOrderList2.TabIndex = 24
        Me.cmdPrintOrderList2.Text = "訂單統計表"
        Me.cmdPrintOrderList2.UseVisualStyleBackColor = True
        '
        'cmdPrintOrderList
        '
        Me.cmdPrintOrderList.Font = New System.Drawing.Font("Tahoma", 12.75!)
        Me.cmdPrintOrderList.Location = New System.Drawing.Point(13, 568)
        Me.cmdPrintOrderList.Name = "cmdPrintOrderList"
        Me.cmdPrintOrderList.Size = New System.Drawing.Size(110, 38)
        Me.cmdPrintOrderList.TabIndex = 23
        Me.cmdPrintOrderList.Text = "訂單彙總表"
        Me.cmdPrintOrderList.UseVisualStyleBackColor = True
        '
        'fgList
        '
        Me.fgList.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgList.ExtendLastCol = True
        Me.fgList.FixedCols = 0
        Me.fgList.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgList.Location = New System.Drawing.Point(11, 19)
        Me.fgList.Name = "fgList"
        Me.fgList.NodeClosedPicture = Nothing
        Me.fgList.NodeOpenPicture = Nothing
        Me.fgList.OutlineCol = -1
        Me.fgList.RowHeightMin = 30
        Me.fgList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgList.Size = New System.Drawing.Size(832, 535)
        Me.fgList.StyleInfo = resources.GetString("fgList.StyleInfo")
        Me.fgList.TabIndex = 22
        Me.fgList.TreeColor = System.Drawing.Color.DarkGray
        Me.fgList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'pag3
        '
        Me.pag3.CaptionText = "傳送訂單"
        Me.pag3.Controls.Add(Me.cmdSendOrder)
        Me.pag3.Controls.Add(Me.fgFile)
        Me.pag3.Controls.Add(Me.GroupBox1)
        Me.pag3.Location = New System.Drawing.Point(1, 35)
        Me.pag3.Name = "pag3"
        Me.pag3.Size = New System.Drawing.Size(858, 660)
        Me.pag3.TabIndex = 2
        Me.pag3.Text = "傳送訂單"
        '
        'cmdSendOrder
        '
        Me.cmdSendOrder.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdSendOrder.Location = New System.Drawing.Point(664, 253)
        Me.cmdSendOrder.Name = "cmdSendOrder"
        Me.cmdSendOrder.Size = New System.Drawing.Size(138, 44)
        Me.cmdSendOrder.TabIndex = 25
        Me.cmdSendOrder.Text = "傳送"
        Me.cmdSendOrder.UseVisualStyleBackColor = False
        '
        'fgFile
        '
        Me.fgFile.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgFile.ExtendLastCol = True
        Me.fgFile.FixedCols = 0
        Me.fgFile.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgFile.Location = New System.Drawing.Point(43, 113)
        Me.fgFile.Name = "fgFile"
        Me.fgFile.NodeClosedPicture = Nothing
        Me.fgFile.NodeOpenPicture = Nothing
        Me.fgFile.OutlineCol = -1
        Me.fgFile.RowHeightMin = 30
        Me.fgFile.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgFile.Size = New System.Drawing.Size(569, 416)
        Me.fgFile.StyleInfo = resources.GetString("fgFile.StyleInfo")
        Me.fgFile.TabIndex = 23
        Me.fgFile.TreeColor = System.Drawing.Color.DarkGray
        Me.fgFile.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Info
        Me.GroupBox1.Controls.Add(Me.cmdSelectPODir)
        Me.GroupBox1.Controls.Add(Me.textSendDir)
        Me.GroupBox1.Controls.Add(Me.lblFile)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(607, 94)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "選取待傳訂單資料夾"
        '
        'cmdSelectPODir
        '
        Me.cmdSelectPODir.BackColor = System.Drawing.Color.Gray
        Me.cmdSelectPODir.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.cmdSelectPODir.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdSelectPODir.Location = New System.Drawing.Point(522, 34)
        Me.cmdSelectPODir.Name = "cmdSelectPODir"
        Me.cmdSelectPODir.Size = New System.Drawing.Size(41, 32)
        Me.cmdSelectPODir.TabIndex = 81
        Me.cmdSelectPODir.Text = "..."
        Me.cmdSelectPODir.UseVisualStyleBackColor = False
        '
        'textSendDir
        '
        Me.textSendDir.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.textSendDir.Location = New System.Drawing.Point(110, 36)
        Me.textSendDir.Name = "textSendDir"
        Me.textSendDir.Size = New System.Drawing.Size(388, 29)
        Me.textSendDir.TabIndex = 80
        '
        'lblFile
        '
        Me.lblFile.BackColor = System.Drawing.SystemColors.Info
        Me.lblFile.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.lblFile.Location = New System.Drawing.Point(9, 36)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(98, 26)
        Me.lblFile.TabIndex = 79
        Me.lblFile.Text = "資料目錄:"
        Me.lblFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pag4
        '
        Me.pag4.CaptionText = "設定"
        Me.pag4.Controls.Add(Me.cmdTest)
        Me.pag4.Controls.Add(Me.txtM1Printer)
        Me.pag4.Controls.Add(Me.cmdSetM1Printer)
        Me.pag4.Controls.Add(Me.cmdInitCode)
        Me.pag4.Controls.Add(Me.chkNoPrintS2Item)
        Me.pag4.Controls.Add(Me.chkPrintSign)
        Me.pag4.Controls.Add(Me.chkAutoCustNo)
        Me.pag4.Controls.Add(Me.chkT88OrderNoCopy)
        Me.pag4.Controls.Add(Me.chkAutoSendPO)
        Me.pag4.Controls.Add(Me.chkPrintOrderM1)
        Me.pag4.Controls.Add(Me.chkPrintByTM)
        Me.pag4.Controls.Add(Me.chkUnlockSourceID)
        Me.pag4.Location = New System.Drawing.Point(1, 35)
        Me.pag4.Name = "pag4"
        Me.pag4.Size = New System.Drawing.Size(858, 660)
        Me.pag4.TabIndex = 3
        Me.pag4.Text = "設定"
        '
        'cmdTest
        '
        Me.cmdTest.Location = New System.Drawing.Point(379, 445)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(105, 49)
        Me.cmdTest.TabIndex = 14
        Me.cmdTest.Text = "Test"
        Me.cmdTest.UseVisualStyleBackColor = True
        Me.cmdTest.Visible = False
        '
        'txtM1Printer
        '
        Me.txtM1Printer.BackColor = System.Drawing.Color.Aquamarine
        Me.txtM1Printer.Location = New System.Drawing.Point(470, 286)
        Me.txtM1Printer.Name = "txtM1Printer"
        Me.txtM1Printer.Size = New System.Drawing.Size(217, 30)
        Me.txtM1Printer.TabIndex = 13
        Me.txtM1Printer.Visible = False
        '
        'cmdSetM1Printer
        '
        Me.cmdSetM1Printer.Font = New System.Drawing.Font("Tahoma", 12.25!)
        Me.cmdSetM1Printer.Location = New System.Drawing.Point(369, 281)
        Me.cmdSetM1Printer.Name = "cmdSetM1Printer"
        Me.cmdSetM1Printer.Size = New System.Drawing.Size(98, 39)
        Me.cmdSetM1Printer.TabIndex = 12
        Me.cmdSetM1Printer.Text = "M1印表機:"
        Me.cmdSetM1Printer.UseVisualStyleBackColor = True
        Me.cmdSetM1Printer.Visible = False
        '
        'cmdInitCode
        '
        Me.cmdInitCode.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdInitCode.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.cmdInitCode.Location = New System.Drawing.Point(39, 494)
        Me.cmdInitCode.Name = "cmdInitCode"
        Me.cmdInitCode.Size = New System.Drawing.Size(138, 46)
        Me.cmdInitCode.TabIndex = 11
        Me.cmdInitCode.Text = "初始化代碼"
        Me.cmdInitCode.UseVisualStyleBackColor = False
        Me.cmdInitCode.Visible = False
        '
        'chkNoPrintS2Item
        '
        Me.chkNoPrintS2Item.AutoSize = True
        Me.chkNoPrintS2Item.BackColor = System.Drawing.SystemColors.Control
        Me.chkNoPrintS2Item.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkNoPrintS2Item.Location = New System.Drawing.Point(39, 131)
        Me.chkNoPrintS2Item.Name = "chkNoPrintS2Item"
        Me.chkNoPrintS2Item.Size = New System.Drawing.Size(139, 26)
        Me.chkNoPrintS2Item.TabIndex = 10
        Me.chkNoPrintS2Item.Text = "不列印S2項目"
        Me.chkNoPrintS2Item.UseVisualStyleBackColor = False
        '
        'chkPrintSign
        '
        Me.chkPrintSign.AutoSize = True
        Me.chkPrintSign.BackColor = System.Drawing.SystemColors.Control
        Me.chkPrintSign.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkPrintSign.Location = New System.Drawing.Point(39, 294)
        Me.chkPrintSign.Name = "chkPrintSign"
        Me.chkPrintSign.Size = New System.Drawing.Size(101, 26)
        Me.chkPrintSign.TabIndex = 9
        Me.chkPrintSign.Text = "列印簽名"
        Me.chkPrintSign.UseVisualStyleBackColor = False
        Me.chkPrintSign.Visible = False
        '
        'chkAutoCustNo
        '
        Me.chkAutoCustNo.AutoSize = True
        Me.chkAutoCustNo.BackColor = System.Drawing.SystemColors.Control
        Me.chkAutoCustNo.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkAutoCustNo.Location = New System.Drawing.Point(39, 242)
        Me.chkAutoCustNo.Name = "chkAutoCustNo"
        Me.chkAutoCustNo.Size = New System.Drawing.Size(173, 26)
        Me.chkAutoCustNo.TabIndex = 8
        Me.chkAutoCustNo.Text = "自動產生客戶編號"
        Me.chkAutoCustNo.UseVisualStyleBackColor = False
        Me.chkAutoCustNo.Visible = False
        '
        'chkT88OrderNoCopy
        '
        Me.chkT88OrderNoCopy.AutoSize = True
        Me.chkT88OrderNoCopy.BackColor = System.Drawing.SystemColors.Control
        Me.chkT88OrderNoCopy.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkT88OrderNoCopy.Location = New System.Drawing.Point(259, 84)
        Me.chkT88OrderNoCopy.Name = "chkT88OrderNoCopy"
        Me.chkT88OrderNoCopy.Size = New System.Drawing.Size(137, 26)
        Me.chkT88OrderNoCopy.TabIndex = 7
        Me.chkT88OrderNoCopy.Text = "訂單只印一份"
        Me.chkT88OrderNoCopy.UseVisualStyleBackColor = False
        '
        'chkAutoSendPO
        '
        Me.chkAutoSendPO.AutoSize = True
        Me.chkAutoSendPO.BackColor = System.Drawing.SystemColors.Control
        Me.chkAutoSendPO.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkAutoSendPO.Location = New System.Drawing.Point(39, 37)
        Me.chkAutoSendPO.Name = "chkAutoSendPO"
        Me.chkAutoSendPO.Size = New System.Drawing.Size(137, 26)
        Me.chkAutoSendPO.TabIndex = 3
        Me.chkAutoSendPO.Text = "自動傳送訂單"
        Me.chkAutoSendPO.UseVisualStyleBackColor = False
        '
        'chkPrintOrderM1
        '
        Me.chkPrintOrderM1.AutoSize = True
        Me.chkPrintOrderM1.BackColor = System.Drawing.SystemColors.Control
        Me.chkPrintOrderM1.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkPrintOrderM1.Location = New System.Drawing.Point(369, 233)
        Me.chkPrintOrderM1.Name = "chkPrintOrderM1"
        Me.chkPrintOrderM1.Size = New System.Drawing.Size(284, 26)
        Me.chkPrintOrderM1.TabIndex = 2
        Me.chkPrintOrderM1.Text = "以M1格式列印訂單(8.5x5.5inch)"
        Me.chkPrintOrderM1.UseVisualStyleBackColor = False
        Me.chkPrintOrderM1.Visible = False
        '
        'chkPrintByTM
        '
        Me.chkPrintByTM.AutoSize = True
        Me.chkPrintByTM.BackColor = System.Drawing.SystemColors.Control
        Me.chkPrintByTM.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkPrintByTM.Location = New System.Drawing.Point(39, 84)
        Me.chkPrintByTM.Name = "chkPrintByTM"
        Me.chkPrintByTM.Size = New System.Drawing.Size(164, 26)
        Me.chkPrintByTM.TabIndex = 1
        Me.chkPrintByTM.Text = "以TM88列印訂單"
        Me.chkPrintByTM.UseVisualStyleBackColor = False
        '
        'chkUnlockSourceID
        '
        Me.chkUnlockSourceID.AutoSize = True
        Me.chkUnlockSourceID.BackColor = System.Drawing.SystemColors.Control
        Me.chkUnlockSourceID.Font = New System.Drawing.Font("Tahoma", 13.25!)
        Me.chkUnlockSourceID.Location = New System.Drawing.Point(39, 186)
        Me.chkUnlockSourceID.Name = "chkUnlockSourceID"
        Me.chkUnlockSourceID.Size = New System.Drawing.Size(155, 26)
        Me.chkUnlockSourceID.TabIndex = 0
        Me.chkUnlockSourceID.Text = "允許編輯來源別"
        Me.chkUnlockSourceID.UseVisualStyleBackColor = False
        '
        'pnlCmd
        '
        Me.pnlCmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlCmd.CausesValidation = False
        Me.pnlCmd.Controls.Add(Me.cmdCopyPO)
        Me.pnlCmd.Controls.Add(Me.cmdPrintOrder)
        Me.pnlCmd.Controls.Add(Me.cmdLast)
        Me.pnlCmd.Controls.Add(Me.cmdFirst)
        Me.pnlCmd.Controls.Add(Me.cmdCancel)
        Me.pnlCmd.Controls.Add(Me.cmdExec)
        Me.pnlCmd.Controls.Add(Me.cmdBrowse)
        Me.pnlCmd.Controls.Add(Me.cmdPrint)
        Me.pnlCmd.Controls.Add(Me.cmdDelete)
        Me.pnlCmd.Controls.Add(Me.cmdUpdate)
        Me.pnlCmd.Controls.Add(Me.cmdQuery)
        Me.pnlCmd.Controls.Add(Me.cmdNext)
        Me.pnlCmd.Controls.Add(Me.cmdPrevious)
        Me.pnlCmd.Controls.Add(Me.cmdAddnew)
        Me.pnlCmd.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlCmd.Location = New System.Drawing.Point(860, 0)
        Me.pnlCmd.Name = "pnlCmd"
        Me.pnlCmd.Size = New System.Drawing.Size(92, 696)
        Me.pnlCmd.TabIndex = 0
        '
        'cmdCopyPO
        '
        Me.cmdCopyPO.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdCopyPO.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCopyPO.Location = New System.Drawing.Point(11, 557)
        Me.cmdCopyPO.Name = "cmdCopyPO"
        Me.cmdCopyPO.Size = New System.Drawing.Size(75, 44)
        Me.cmdCopyPO.TabIndex = 15
        Me.cmdCopyPO.Text = "複製訂單"
        Me.cmdCopyPO.UseVisualStyleBackColor = False
        '
        'cmdPrintOrder
        '
        Me.cmdPrintOrder.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdPrintOrder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPrintOrder.Location = New System.Drawing.Point(10, 510)
        Me.cmdPrintOrder.Name = "cmdPrintOrder"
        Me.cmdPrintOrder.Size = New System.Drawing.Size(75, 44)
        Me.cmdPrintOrder.TabIndex = 14
        Me.cmdPrintOrder.Text = "列印訂單"
        Me.cmdPrintOrder.UseVisualStyleBackColor = False
        '
        'cmdLast
        '
        Me.cmdLast.Image = CType(resources.GetObject("cmdLast.Image"), System.Drawing.Image)
        Me.cmdLast.Location = New System.Drawing.Point(50, 336)
        Me.cmdLast.Name = "cmdLast"
        Me.cmdLast.Size = New System.Drawing.Size(37, 32)
        Me.cmdLast.TabIndex = 13
        Me.cmdLast.UseVisualStyleBackColor = True
        '
        'cmdFirst
        '
        Me.cmdFirst.Image = CType(resources.GetObject("cmdFirst.Image"), System.Drawing.Image)
        Me.cmdFirst.Location = New System.Drawing.Point(11, 336)
        Me.cmdFirst.Name = "cmdFirst"
        Me.cmdFirst.Size = New System.Drawing.Size(36, 32)
        Me.cmdFirst.TabIndex = 12
        Me.cmdFirst.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(11, 421)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 44)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "&X取消"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdExec
        '
        Me.cmdExec.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdExec.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdExec.Location = New System.Drawing.Point(11, 374)
        Me.cmdExec.Name = "cmdExec"
        Me.cmdExec.Size = New System.Drawing.Size(75, 44)
        Me.cmdExec.TabIndex = 10
        Me.cmdExec.Text = "&Y確認"
        Me.cmdExec.UseVisualStyleBackColor = False
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowse.Location = New System.Drawing.Point(10, 250)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(75, 44)
        Me.cmdBrowse.TabIndex = 9
        Me.cmdBrowse.Text = "&B瀏覽"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPrint.Location = New System.Drawing.Point(10, 203)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(75, 44)
        Me.cmdPrint.TabIndex = 8
        Me.cmdPrint.Text = "&P列印"
        Me.cmdPrint.UseVisualStyleBackColor = False
        Me.cmdPrint.Visible = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDelete.Location = New System.Drawing.Point(10, 148)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 44)
        Me.cmdDelete.TabIndex = 7
        Me.cmdDelete.Text = "&D刪除"
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdUpdate
        '
        Me.cmdUpdate.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdUpdate.Location = New System.Drawing.Point(10, 101)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(75, 44)
        Me.cmdUpdate.TabIndex = 6
        Me.cmdUpdate.Text = "&U修正"
        Me.cmdUpdate.UseVisualStyleBackColor = False
        '
        'cmdQuery
        '
        Me.cmdQuery.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdQuery.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdQuery.Location = New System.Drawing.Point(10, 54)
        Me.cmdQuery.Name = "cmdQuery"
        Me.cmdQuery.Size = New System.Drawing.Size(75, 44)
        Me.cmdQuery.TabIndex = 5
        Me.cmdQuery.Text = "&Q查詢"
        Me.cmdQuery.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.Image = CType(resources.GetObject("cmdNext.Image"), System.Drawing.Image)
        Me.cmdNext.Location = New System.Drawing.Point(49, 300)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(37, 32)
        Me.cmdNext.TabIndex = 4
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdPrevious
        '
        Me.cmdPrevious.Image = CType(resources.GetObject("cmdPrevious.Image"), System.Drawing.Image)
        Me.cmdPrevious.Location = New System.Drawing.Point(10, 300)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(37, 32)
        Me.cmdPrevious.TabIndex = 2
        Me.cmdPrevious.UseVisualStyleBackColor = True
        '
        'cmdAddnew
        '
        Me.cmdAddnew.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdAddnew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAddnew.Location = New System.Drawing.Point(10, 7)
        Me.cmdAddnew.Name = "cmdAddnew"
        Me.cmdAddnew.Size = New System.Drawing.Size(75, 44)
        Me.cmdAddnew.TabIndex = 0
        Me.cmdAddnew.Text = "&A新增"
        Me.cmdAddnew.UseVisualStyleBackColor = False
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.Enabled = False
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, False)
        '
        'fmAP601
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(952, 736)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmAP601"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmMain"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage.ResumeLayout(False)
        Me.pag1.ResumeLayout(False)
        Me.pag1.PerformLayout()
        CType(Me.tabItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabItem.ResumeLayout(False)
        Me.pagItem1.ResumeLayout(False)
        CType(Me.fgItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagItem2.ResumeLayout(False)
        Me.pagItem2.PerformLayout()
        Me.pag2.ResumeLayout(False)
        Me.pag2.PerformLayout()
        CType(Me.fgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pag3.ResumeLayout(False)
        CType(Me.fgFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pag4.ResumeLayout(False)
        Me.pag4.PerformLayout()
        Me.pnlCmd.ResumeLayout(False)
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
