Partial Class fmSelectItem
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmSelectItem))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlRight = New System.Windows.Forms.Panel()
        Me.pnlMenu = New System.Windows.Forms.Panel()
        Me.pnlMenuNote = New System.Windows.Forms.Panel()
        Me.cmdMenuNote = New System.Windows.Forms.Button()
        Me.pnlItemAdjust = New System.Windows.Forms.Panel()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdFree = New System.Windows.Forms.Button()
        Me.cmdItemDiscount = New System.Windows.Forms.Button()
        Me.cmdPrice3 = New System.Windows.Forms.Button()
        Me.cmdPrice2 = New System.Windows.Forms.Button()
        Me.cmdPrice1 = New System.Windows.Forms.Button()
        Me.pnlMenuItem = New System.Windows.Forms.Panel()
        Me.cmdMenuItem = New System.Windows.Forms.Button()
        Me.pnlFunc = New System.Windows.Forms.Panel()
        Me.cmdItemNote = New System.Windows.Forms.Button()
        Me.chkChangeItem = New System.Windows.Forms.CheckBox()
        Me.cmdPrevPage = New System.Windows.Forms.Button()
        Me.cmdNextPage = New System.Windows.Forms.Button()
        Me.pnlMenuType = New System.Windows.Forms.Panel()
        Me.cmdMenuType = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlOrder = New System.Windows.Forms.Panel()
        Me.cmdItemDO = New System.Windows.Forms.Button()
        Me.cmdItemDown = New System.Windows.Forms.Button()
        Me.cmdItemUp = New System.Windows.Forms.Button()
        Me.cmdQty = New System.Windows.Forms.Button()
        Me.cmdQtyMinus = New System.Windows.Forms.Button()
        Me.cmdQtyAdd = New System.Windows.Forms.Button()
        Me.cmdTotalDO = New System.Windows.Forms.Button()
        Me.lblSubTotal = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.fgTmp = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        Me.pnlMenu.SuspendLayout()
        Me.pnlMenuNote.SuspendLayout()
        Me.pnlItemAdjust.SuspendLayout()
        Me.pnlMenuItem.SuspendLayout()
        Me.pnlFunc.SuspendLayout()
        Me.pnlMenuType.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlOrder.SuspendLayout()
        CType(Me.fgTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 677)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1016, 44)
        Me.pnlBottom.TabIndex = 1
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(7, 3)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(916, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(936, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.TabStop = False
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.pnlRight)
        Me.pnlMain.Controls.Add(Me.pnlTop)
        Me.pnlMain.Controls.Add(Me.pnlOrder)
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1016, 750)
        Me.pnlMain.TabIndex = 3
        '
        'pnlRight
        '
        Me.pnlRight.BackColor = System.Drawing.Color.Navy
        Me.pnlRight.Controls.Add(Me.pnlMenu)
        Me.pnlRight.Location = New System.Drawing.Point(430, 0)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(586, 678)
        Me.pnlRight.TabIndex = 9
        '
        'pnlMenu
        '
        Me.pnlMenu.BackColor = System.Drawing.Color.LightGray
        Me.pnlMenu.Controls.Add(Me.pnlMenuItem)
        Me.pnlMenu.Controls.Add(Me.pnlMenuNote)
        Me.pnlMenu.Controls.Add(Me.pnlItemAdjust)
        Me.pnlMenu.Controls.Add(Me.pnlFunc)
        Me.pnlMenu.Controls.Add(Me.pnlMenuType)
        Me.pnlMenu.Location = New System.Drawing.Point(10, 7)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(580, 675)
        Me.pnlMenu.TabIndex = 9
        '
        'pnlMenuNote
        '
        Me.pnlMenuNote.BackColor = System.Drawing.Color.Green
        Me.pnlMenuNote.Controls.Add(Me.cmdMenuNote)
        Me.pnlMenuNote.Location = New System.Drawing.Point(3, 492)
        Me.pnlMenuNote.Name = "pnlMenuNote"
        Me.pnlMenuNote.Size = New System.Drawing.Size(576, 127)
        Me.pnlMenuNote.TabIndex = 4
        '
        'cmdMenuNote
        '
        Me.cmdMenuNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdMenuNote.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMenuNote.Location = New System.Drawing.Point(238, 44)
        Me.cmdMenuNote.Name = "cmdMenuNote"
        Me.cmdMenuNote.Size = New System.Drawing.Size(100, 40)
        Me.cmdMenuNote.TabIndex = 79
        Me.cmdMenuNote.Text = "MenuNote"
        Me.cmdMenuNote.UseVisualStyleBackColor = False
        '
        'pnlItemAdjust
        '
        Me.pnlItemAdjust.BackColor = System.Drawing.Color.DarkGreen
        Me.pnlItemAdjust.Controls.Add(Me.cmdOK)
        Me.pnlItemAdjust.Controls.Add(Me.cmdFree)
        Me.pnlItemAdjust.Controls.Add(Me.cmdItemDiscount)
        Me.pnlItemAdjust.Controls.Add(Me.cmdPrice3)
        Me.pnlItemAdjust.Controls.Add(Me.cmdPrice2)
        Me.pnlItemAdjust.Controls.Add(Me.cmdPrice1)
        Me.pnlItemAdjust.Location = New System.Drawing.Point(6, 618)
        Me.pnlItemAdjust.Name = "pnlItemAdjust"
        Me.pnlItemAdjust.Size = New System.Drawing.Size(570, 50)
        Me.pnlItemAdjust.TabIndex = 3
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdOK.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(391, 5)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(167, 40)
        Me.cmdOK.TabIndex = 91
        Me.cmdOK.TabStop = False
        Me.cmdOK.Text = "確認"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdFree
        '
        Me.cmdFree.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdFree.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdFree.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdFree.Location = New System.Drawing.Point(207, 3)
        Me.cmdFree.Name = "cmdFree"
        Me.cmdFree.Size = New System.Drawing.Size(67, 40)
        Me.cmdFree.TabIndex = 90
        Me.cmdFree.TabStop = False
        Me.cmdFree.Text = "招待"
        Me.cmdFree.UseVisualStyleBackColor = False
        '
        'cmdItemDiscount
        '
        Me.cmdItemDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdItemDiscount.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdItemDiscount.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdItemDiscount.Location = New System.Drawing.Point(275, 3)
        Me.cmdItemDiscount.Name = "cmdItemDiscount"
        Me.cmdItemDiscount.Size = New System.Drawing.Size(79, 40)
        Me.cmdItemDiscount.TabIndex = 89
        Me.cmdItemDiscount.TabStop = False
        Me.cmdItemDiscount.Text = "單項折扣"
        Me.cmdItemDiscount.UseVisualStyleBackColor = False
        '
        'cmdPrice3
        '
        Me.cmdPrice3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdPrice3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPrice3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrice3.Location = New System.Drawing.Point(135, 3)
        Me.cmdPrice3.Name = "cmdPrice3"
        Me.cmdPrice3.Size = New System.Drawing.Size(67, 40)
        Me.cmdPrice3.TabIndex = 88
        Me.cmdPrice3.TabStop = False
        Me.cmdPrice3.UseVisualStyleBackColor = False
        '
        'cmdPrice2
        '
        Me.cmdPrice2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdPrice2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPrice2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrice2.Location = New System.Drawing.Point(68, 3)
        Me.cmdPrice2.Name = "cmdPrice2"
        Me.cmdPrice2.Size = New System.Drawing.Size(67, 40)
        Me.cmdPrice2.TabIndex = 87
        Me.cmdPrice2.TabStop = False
        Me.cmdPrice2.UseVisualStyleBackColor = False
        '
        'cmdPrice1
        '
        Me.cmdPrice1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdPrice1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPrice1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrice1.Location = New System.Drawing.Point(1, 3)
        Me.cmdPrice1.Name = "cmdPrice1"
        Me.cmdPrice1.Size = New System.Drawing.Size(67, 40)
        Me.cmdPrice1.TabIndex = 86
        Me.cmdPrice1.TabStop = False
        Me.cmdPrice1.UseVisualStyleBackColor = False
        '
        'pnlMenuItem
        '
        Me.pnlMenuItem.BackColor = System.Drawing.Color.Green
        Me.pnlMenuItem.Controls.Add(Me.cmdMenuItem)
        Me.pnlMenuItem.Location = New System.Drawing.Point(3, 236)
        Me.pnlMenuItem.Name = "pnlMenuItem"
        Me.pnlMenuItem.Size = New System.Drawing.Size(576, 256)
        Me.pnlMenuItem.TabIndex = 2
        '
        'cmdMenuItem
        '
        Me.cmdMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdMenuItem.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMenuItem.Location = New System.Drawing.Point(21, 20)
        Me.cmdMenuItem.Name = "cmdMenuItem"
        Me.cmdMenuItem.Size = New System.Drawing.Size(100, 40)
        Me.cmdMenuItem.TabIndex = 78
        Me.cmdMenuItem.Text = "MenuItem"
        Me.cmdMenuItem.UseVisualStyleBackColor = False
        '
        'pnlFunc
        '
        Me.pnlFunc.BackColor = System.Drawing.Color.Green
        Me.pnlFunc.Controls.Add(Me.cmdItemNote)
        Me.pnlFunc.Controls.Add(Me.chkChangeItem)
        Me.pnlFunc.Controls.Add(Me.cmdPrevPage)
        Me.pnlFunc.Controls.Add(Me.cmdNextPage)
        Me.pnlFunc.Location = New System.Drawing.Point(3, 185)
        Me.pnlFunc.Name = "pnlFunc"
        Me.pnlFunc.Size = New System.Drawing.Size(576, 50)
        Me.pnlFunc.TabIndex = 1
        '
        'cmdItemNote
        '
        Me.cmdItemNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdItemNote.FlatAppearance.BorderSize = 0
        Me.cmdItemNote.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemNote.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdItemNote.Location = New System.Drawing.Point(138, 3)
        Me.cmdItemNote.Name = "cmdItemNote"
        Me.cmdItemNote.Size = New System.Drawing.Size(63, 42)
        Me.cmdItemNote.TabIndex = 99
        Me.cmdItemNote.TabStop = False
        Me.cmdItemNote.Text = "備註"
        Me.cmdItemNote.UseVisualStyleBackColor = False
        '
        'chkChangeItem
        '
        Me.chkChangeItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkChangeItem.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkChangeItem.ForeColor = System.Drawing.Color.Black
        Me.chkChangeItem.Location = New System.Drawing.Point(4, 6)
        Me.chkChangeItem.Name = "chkChangeItem"
        Me.chkChangeItem.Size = New System.Drawing.Size(67, 38)
        Me.chkChangeItem.TabIndex = 98
        Me.chkChangeItem.Text = "換菜"
        Me.chkChangeItem.UseVisualStyleBackColor = False
        Me.chkChangeItem.Visible = False
        '
        'cmdPrevPage
        '
        Me.cmdPrevPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdPrevPage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPrevPage.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdPrevPage.Location = New System.Drawing.Point(241, 5)
        Me.cmdPrevPage.Name = "cmdPrevPage"
        Me.cmdPrevPage.Size = New System.Drawing.Size(69, 40)
        Me.cmdPrevPage.TabIndex = 79
        Me.cmdPrevPage.TabStop = False
        Me.cmdPrevPage.Text = "上一頁"
        Me.cmdPrevPage.UseVisualStyleBackColor = False
        '
        'cmdNextPage
        '
        Me.cmdNextPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNextPage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdNextPage.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdNextPage.Location = New System.Drawing.Point(312, 5)
        Me.cmdNextPage.Name = "cmdNextPage"
        Me.cmdNextPage.Size = New System.Drawing.Size(70, 40)
        Me.cmdNextPage.TabIndex = 78
        Me.cmdNextPage.TabStop = False
        Me.cmdNextPage.Text = "下一頁"
        Me.cmdNextPage.UseVisualStyleBackColor = False
        '
        'pnlMenuType
        '
        Me.pnlMenuType.BackColor = System.Drawing.Color.Green
        Me.pnlMenuType.Controls.Add(Me.cmdMenuType)
        Me.pnlMenuType.Location = New System.Drawing.Point(3, 1)
        Me.pnlMenuType.Name = "pnlMenuType"
        Me.pnlMenuType.Size = New System.Drawing.Size(576, 180)
        Me.pnlMenuType.TabIndex = 0
        '
        'cmdMenuType
        '
        Me.cmdMenuType.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdMenuType.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdMenuType.Location = New System.Drawing.Point(22, 18)
        Me.cmdMenuType.Name = "cmdMenuType"
        Me.cmdMenuType.Size = New System.Drawing.Size(100, 40)
        Me.cmdMenuType.TabIndex = 77
        Me.cmdMenuType.Text = "MenuType"
        Me.cmdMenuType.UseVisualStyleBackColor = False
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Location = New System.Drawing.Point(3, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(423, 40)
        Me.pnlTop.TabIndex = 10
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(4, 2)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(413, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "輸入訂單明細"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlOrder
        '
        Me.pnlOrder.BackColor = System.Drawing.Color.Green
        Me.pnlOrder.Controls.Add(Me.cmdItemDO)
        Me.pnlOrder.Controls.Add(Me.cmdItemDown)
        Me.pnlOrder.Controls.Add(Me.cmdItemUp)
        Me.pnlOrder.Controls.Add(Me.cmdQty)
        Me.pnlOrder.Controls.Add(Me.cmdQtyMinus)
        Me.pnlOrder.Controls.Add(Me.cmdQtyAdd)
        Me.pnlOrder.Controls.Add(Me.cmdTotalDO)
        Me.pnlOrder.Controls.Add(Me.lblSubTotal)
        Me.pnlOrder.Controls.Add(Me.Label7)
        Me.pnlOrder.Controls.Add(Me.fgTmp)
        Me.pnlOrder.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.pnlOrder.Location = New System.Drawing.Point(0, 42)
        Me.pnlOrder.Margin = New System.Windows.Forms.Padding(1)
        Me.pnlOrder.Name = "pnlOrder"
        Me.pnlOrder.Size = New System.Drawing.Size(436, 636)
        Me.pnlOrder.TabIndex = 6
        '
        'cmdItemDO
        '
        Me.cmdItemDO.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdItemDO.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdItemDO.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdItemDO.Location = New System.Drawing.Point(79, 547)
        Me.cmdItemDO.Name = "cmdItemDO"
        Me.cmdItemDO.Size = New System.Drawing.Size(74, 39)
        Me.cmdItemDO.TabIndex = 104
        Me.cmdItemDO.TabStop = False
        Me.cmdItemDO.Text = "折價"
        Me.cmdItemDO.UseVisualStyleBackColor = False
        '
        'cmdItemDown
        '
        Me.cmdItemDown.BackColor = System.Drawing.Color.White
        Me.cmdItemDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemDown.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdItemDown.Location = New System.Drawing.Point(102, 506)
        Me.cmdItemDown.Name = "cmdItemDown"
        Me.cmdItemDown.Size = New System.Drawing.Size(51, 35)
        Me.cmdItemDown.TabIndex = 103
        Me.cmdItemDown.Text = "v 下"
        Me.cmdItemDown.UseVisualStyleBackColor = False
        Me.cmdItemDown.Visible = False
        '
        'cmdItemUp
        '
        Me.cmdItemUp.BackColor = System.Drawing.Color.White
        Me.cmdItemUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemUp.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdItemUp.Location = New System.Drawing.Point(159, 506)
        Me.cmdItemUp.Name = "cmdItemUp"
        Me.cmdItemUp.Size = New System.Drawing.Size(51, 35)
        Me.cmdItemUp.TabIndex = 102
        Me.cmdItemUp.Text = "^ 上"
        Me.cmdItemUp.UseVisualStyleBackColor = False
        Me.cmdItemUp.Visible = False
        '
        'cmdQty
        '
        Me.cmdQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdQty.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdQty.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdQty.Location = New System.Drawing.Point(348, 544)
        Me.cmdQty.Name = "cmdQty"
        Me.cmdQty.Size = New System.Drawing.Size(74, 40)
        Me.cmdQty.TabIndex = 96
        Me.cmdQty.TabStop = False
        Me.cmdQty.Text = "數量"
        Me.cmdQty.UseVisualStyleBackColor = False
        '
        'cmdQtyMinus
        '
        Me.cmdQtyMinus.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdQtyMinus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdQtyMinus.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdQtyMinus.Location = New System.Drawing.Point(231, 544)
        Me.cmdQtyMinus.Name = "cmdQtyMinus"
        Me.cmdQtyMinus.Size = New System.Drawing.Size(57, 40)
        Me.cmdQtyMinus.TabIndex = 95
        Me.cmdQtyMinus.TabStop = False
        Me.cmdQtyMinus.Text = "-1"
        Me.cmdQtyMinus.UseVisualStyleBackColor = False
        '
        'cmdQtyAdd
        '
        Me.cmdQtyAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdQtyAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdQtyAdd.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdQtyAdd.Location = New System.Drawing.Point(288, 544)
        Me.cmdQtyAdd.Name = "cmdQtyAdd"
        Me.cmdQtyAdd.Size = New System.Drawing.Size(60, 40)
        Me.cmdQtyAdd.TabIndex = 94
        Me.cmdQtyAdd.TabStop = False
        Me.cmdQtyAdd.Text = "+1"
        Me.cmdQtyAdd.UseVisualStyleBackColor = False
        '
        'cmdTotalDO
        '
        Me.cmdTotalDO.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdTotalDO.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdTotalDO.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdTotalDO.Location = New System.Drawing.Point(3, 547)
        Me.cmdTotalDO.Name = "cmdTotalDO"
        Me.cmdTotalDO.Size = New System.Drawing.Size(74, 39)
        Me.cmdTotalDO.TabIndex = 93
        Me.cmdTotalDO.TabStop = False
        Me.cmdTotalDO.Text = "總額折價"
        Me.cmdTotalDO.UseVisualStyleBackColor = False
        '
        'lblSubTotal
        '
        Me.lblSubTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSubTotal.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTotal.Location = New System.Drawing.Point(310, 591)
        Me.lblSubTotal.Name = "lblSubTotal"
        Me.lblSubTotal.Size = New System.Drawing.Size(116, 32)
        Me.lblSubTotal.TabIndex = 90
        Me.lblSubTotal.Text = "1,100,000"
        Me.lblSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Yellow
        Me.Label7.Location = New System.Drawing.Point(262, 598)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 16)
        Me.Label7.TabIndex = 89
        Me.Label7.Text = "小計"
        '
        'fgTmp
        '
        Me.fgTmp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgTmp.BackColorAlternate = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgTmp.BackColorBkg = System.Drawing.Color.Green
        Me.fgTmp.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.fgTmp.BackColorSel = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgTmp.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgTmp.ExtendLastCol = True
        Me.fgTmp.FixedCols = 0
        Me.fgTmp.ForeColorSel = System.Drawing.SystemColors.ControlText
        Me.fgTmp.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgTmp.Location = New System.Drawing.Point(3, 5)
        Me.fgTmp.Name = "fgTmp"
        Me.fgTmp.NodeClosedPicture = Nothing
        Me.fgTmp.NodeOpenPicture = Nothing
        Me.fgTmp.OutlineCol = -1
        Me.fgTmp.RowHeightMin = 30
        Me.fgTmp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fgTmp.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.fgTmp.Size = New System.Drawing.Size(430, 536)
        Me.fgTmp.StyleInfo = resources.GetString("fgTmp.StyleInfo")
        Me.fgTmp.TabIndex = 0
        Me.fgTmp.TreeColor = System.Drawing.Color.DarkGray
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, True)
        '
        'fmSelectItem
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 721)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmSelectItem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmMain"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlRight.ResumeLayout(False)
        Me.pnlMenu.ResumeLayout(False)
        Me.pnlMenuNote.ResumeLayout(False)
        Me.pnlItemAdjust.ResumeLayout(False)
        Me.pnlMenuItem.ResumeLayout(False)
        Me.pnlFunc.ResumeLayout(False)
        Me.pnlMenuType.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlOrder.ResumeLayout(False)
        Me.pnlOrder.PerformLayout()
        CType(Me.fgTmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
