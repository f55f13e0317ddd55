Partial Class fmAP103
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmAP103))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblProgID = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.TabPage = New C1.Win.C1Command.C1DockingTab()
        Me.C1DockingTabPage1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdLoadPCFile = New System.Windows.Forms.Button()
        Me.cmdLoadTCFile = New System.Windows.Forms.Button()
        Me.cmdDelMenutype = New System.Windows.Forms.Button()
        Me.fgMenu = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdPromo = New System.Windows.Forms.Button()
        Me.cmdPrintMenu = New System.Windows.Forms.Button()
        Me.cmdAddMenutype = New System.Windows.Forms.Button()
        Me.cmdSetTypeColor = New System.Windows.Forms.Button()
        Me.C1DockingTabPage2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdSetLV = New System.Windows.Forms.Button()
        Me.cmdSearchItem = New System.Windows.Forms.Button()
        Me.cmdPasteS2 = New System.Windows.Forms.Button()
        Me.cmdCopyS2 = New System.Windows.Forms.Button()
        Me.cmdSetKDS = New System.Windows.Forms.Button()
        Me.cmdSetS2 = New System.Windows.Forms.Button()
        Me.cmdSetColor = New System.Windows.Forms.Button()
        Me.fgItem = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdHideItem = New System.Windows.Forms.Button()
        Me.cmdKPoff = New System.Windows.Forms.Button()
        Me.cmdSetKPType = New System.Windows.Forms.Button()
        Me.cmdSetItemType = New System.Windows.Forms.Button()
        Me.cmdAddMenuItem = New System.Windows.Forms.Button()
        Me.cmdOpenCode = New System.Windows.Forms.Button()
        Me.cmdFastAdd = New System.Windows.Forms.Button()
        Me.cmdItemPromo = New System.Windows.Forms.Button()
        Me.cmdDelMenuItem = New System.Windows.Forms.Button()
        Me.cmdSortSelectedItem = New System.Windows.Forms.Button()
        Me.cmdCopyAll = New System.Windows.Forms.Button()
        Me.cmdSetImage = New System.Windows.Forms.Button()
        Me.C1DockingTabPage3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgNote = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdCopy = New System.Windows.Forms.Button()
        Me.cmdCopyItems = New System.Windows.Forms.Button()
        Me.cmdDelMenuNote = New System.Windows.Forms.Button()
        Me.cmdAddMenuNote = New System.Windows.Forms.Button()
        Me.cmdCopyType = New System.Windows.Forms.Button()
        Me.C1DockingTabPage4 = New C1.Win.C1Command.C1DockingTabPage()
        Me.pnlAN = New System.Windows.Forms.Panel()
        Me.cmdCopyNote = New System.Windows.Forms.Button()
        Me.cmdPasteNote = New System.Windows.Forms.Button()
        Me.cmdDel6 = New System.Windows.Forms.Button()
        Me.cmdAdd6 = New System.Windows.Forms.Button()
        Me.fgAutoNote = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblItemName = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtItemName = New System.Windows.Forms.TextBox()
        Me.C1DockingTabPage5 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdUnStopItem = New System.Windows.Forms.Button()
        Me.cmdStopItem = New System.Windows.Forms.Button()
        Me.fg5 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdDelS2 = New System.Windows.Forms.Button()
        Me.cmdUpdItemName = New System.Windows.Forms.Button()
        Me.cmdDel5 = New System.Windows.Forms.Button()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage.SuspendLayout()
        Me.C1DockingTabPage1.SuspendLayout()
        CType(Me.fgMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage2.SuspendLayout()
        CType(Me.fgItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage3.SuspendLayout()
        CType(Me.fgNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage4.SuspendLayout()
        Me.pnlAN.SuspendLayout()
        CType(Me.fgAutoNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage5.SuspendLayout()
        CType(Me.fg5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.lblMode)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 661)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1016, 41)
        Me.pnlBottom.TabIndex = 1
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(207, 2)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(587, 35)
        Me.lblMsg.TabIndex = FGITEM_CtrlFlag
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(3, 8)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(146, 26)
        Me.lblMode.TabIndex = FGITEM_ItemCode
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(903, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(108, 35)
        Me.cmdExit.TabIndex = FGITEM_Remark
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
        Me.lblProgID.Location = New System.Drawing.Point(FGITEM_CtrlFlag, 9)
        Me.lblProgID.Name = "lblProgID"
        Me.lblProgID.Size = New System.Drawing.Size(110, 26)
        Me.lblProgID.TabIndex = 1
        Me.lblProgID.Text = "AP103"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(362, 2)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(291, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "餐飲MENU設定"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.TabPage)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1016, 662)
        Me.pnlMain.TabIndex = 3
        '
        'TabPage
        '
        Me.TabPage.Controls.Add(Me.C1DockingTabPage1)
        Me.TabPage.Controls.Add(Me.C1DockingTabPage2)
        Me.TabPage.Controls.Add(Me.C1DockingTabPage3)
        Me.TabPage.Controls.Add(Me.C1DockingTabPage4)
        Me.TabPage.Controls.Add(Me.C1DockingTabPage5)
        Me.TabPage.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage.ItemSize = New System.Drawing.Size(120, 36)
        Me.TabPage.Location = New System.Drawing.Point(3, 2)
        Me.TabPage.Name = "TabPage"
        Me.TabPage.Size = New System.Drawing.Size(1009, 617)
        Me.TabPage.TabIndex = 38
        Me.TabPage.TabsSpacing = 1
        Me.TabPage.TabStyle = CType(4, C1.Win.C1Command.TabStyleEnum)
        Me.TabPage.VisualStyleBase = CType(FGITEM_ItemCode, C1.Win.C1Command.VisualStyle)
        '
        'C1DockingTabPage1
        '
        Me.C1DockingTabPage1.CaptionText = "TabPage1"
        Me.C1DockingTabPage1.Controls.Add(Me.cmdLoadPCFile)
        Me.C1DockingTabPage1.Controls.Add(Me.cmdLoadTCFile)
        Me.C1DockingTabPage1.Controls.Add(Me.cmdDelMenutype)
        Me.C1DockingTabPage1.Controls.Add(Me.fgMenu)
        Me.C1DockingTabPage1.Controls.Add(Me.cmdPromo)
        Me.C1DockingTabPage1.Controls.Add(Me.cmdPrintMenu)
        Me.C1DockingTabPage1.Controls.Add(Me.cmdAddMenutype)
        Me.C1DockingTabPage1.Controls.Add(Me.cmdSetTypeColor)
        Me.C1DockingTabPage1.Location = New System.Drawing.Point(1, 39)
        Me.C1DockingTabPage1.Name = "C1DockingTabPage1"
        Me.C1DockingTabPage1.Size = New System.Drawing.Size(1007, 577)
        Me.C1DockingTabPage1.TabIndex = 0
        Me.C1DockingTabPage1.Text = "Menu類別"
        '
        'cmdLoadPCFile
        '
        Me.cmdLoadPCFile.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLoadPCFile.Location = New System.Drawing.Point(513, 524)
        Me.cmdLoadPCFile.Name = "cmdLoadPCFile"
        Me.cmdLoadPCFile.Size = New System.Drawing.Size(93, 53)
        Me.cmdLoadPCFile.TabIndex = 39
        Me.cmdLoadPCFile.Text = "載入變價檔"
        Me.cmdLoadPCFile.UseVisualStyleBackColor = True
        '
        'cmdLoadTCFile
        '
        Me.cmdLoadTCFile.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLoadTCFile.Location = New System.Drawing.Point(414, 523)
        Me.cmdLoadTCFile.Name = "cmdLoadTCFile"
        Me.cmdLoadTCFile.Size = New System.Drawing.Size(93, 53)
        Me.cmdLoadTCFile.TabIndex = 38
        Me.cmdLoadTCFile.Text = "載入類別變價"
        Me.cmdLoadTCFile.UseVisualStyleBackColor = True
        '
        'cmdDelMenutype
        '
        Me.cmdDelMenutype.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelMenutype.Location = New System.Drawing.Point(885, 523)
        Me.cmdDelMenutype.Name = "cmdDelMenutype"
        Me.cmdDelMenutype.Size = New System.Drawing.Size(101, 53)
        Me.cmdDelMenutype.TabIndex = 33
        Me.cmdDelMenutype.Text = "&D刪除類別"
        Me.cmdDelMenutype.UseVisualStyleBackColor = True
        '
        'fgMenu
        '
        Me.fgMenu.ColumnInfo = "10,1,0,0,0,145,Columns:"
        Me.fgMenu.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.fgMenu.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgMenu.Location = New System.Drawing.Point(8, 3)
        Me.fgMenu.Name = "fgMenu"
        Me.fgMenu.NodeClosedPicture = Nothing
        Me.fgMenu.NodeOpenPicture = Nothing
        Me.fgMenu.OutlineCol = -1
        Me.fgMenu.RowHeightMin = 30
        Me.fgMenu.SelectionMode = CType(1, C1.Win.C1FlexGrid.Classic.SelModeSettings)
        Me.fgMenu.Size = New System.Drawing.Size(988, 514)
        Me.fgMenu.StyleInfo = resources.GetString("fgMenu.StyleInfo")
        Me.fgMenu.TabBehavior = CType(1, C1.Win.C1FlexGrid.Classic.TabBehaviorSettings)
        Me.fgMenu.TabIndex = FGITEM_UpdDate
        Me.fgMenu.TreeColor = System.Drawing.Color.DarkGray
        Me.fgMenu.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'cmdPromo
        '
        Me.cmdPromo.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPromo.Location = New System.Drawing.Point(167, 523)
        Me.cmdPromo.Name = "cmdPromo"
        Me.cmdPromo.Size = New System.Drawing.Size(116, 53)
        Me.cmdPromo.TabIndex = 37
        Me.cmdPromo.Text = "組合促銷"
        Me.cmdPromo.UseVisualStyleBackColor = True
        '
        'cmdPrintMenu
        '
        Me.cmdPrintMenu.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintMenu.Location = New System.Drawing.Point(45, 523)
        Me.cmdPrintMenu.Name = "cmdPrintMenu"
        Me.cmdPrintMenu.Size = New System.Drawing.Size(116, 53)
        Me.cmdPrintMenu.TabIndex = 35
        Me.cmdPrintMenu.Text = "Menu列印"
        Me.cmdPrintMenu.UseVisualStyleBackColor = True
        '
        'cmdAddMenutype
        '
        Me.cmdAddMenutype.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddMenutype.Location = New System.Drawing.Point(781, 523)
        Me.cmdAddMenutype.Name = "cmdAddMenutype"
        Me.cmdAddMenutype.Size = New System.Drawing.Size(98, 53)
        Me.cmdAddMenutype.TabIndex = 32
        Me.cmdAddMenutype.Text = "&A新增類別"
        Me.cmdAddMenutype.UseVisualStyleBackColor = True
        '
        'cmdSetTypeColor
        '
        Me.cmdSetTypeColor.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetTypeColor.Location = New System.Drawing.Point(289, 523)
        Me.cmdSetTypeColor.Name = "cmdSetTypeColor"
        Me.cmdSetTypeColor.Size = New System.Drawing.Size(88, 53)
        Me.cmdSetTypeColor.TabIndex = 36
        Me.cmdSetTypeColor.Text = "顯示顏色"
        Me.cmdSetTypeColor.UseVisualStyleBackColor = True
        '
        'C1DockingTabPage2
        '
        Me.C1DockingTabPage2.Controls.Add(Me.cmdSetLV)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdSearchItem)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdPasteS2)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdCopyS2)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdSetKDS)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdSetS2)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdSetColor)
        Me.C1DockingTabPage2.Controls.Add(Me.fgItem)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdHideItem)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdKPoff)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdSetKPType)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdSetItemType)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdAddMenuItem)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdOpenCode)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdFastAdd)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdItemPromo)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdDelMenuItem)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdSortSelectedItem)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdCopyAll)
        Me.C1DockingTabPage2.Controls.Add(Me.cmdSetImage)
        Me.C1DockingTabPage2.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1DockingTabPage2.Location = New System.Drawing.Point(1, 39)
        Me.C1DockingTabPage2.Name = "C1DockingTabPage2"
        Me.C1DockingTabPage2.Size = New System.Drawing.Size(1007, 577)
        Me.C1DockingTabPage2.TabIndex = 1
        Me.C1DockingTabPage2.Text = "品項設定"
        '
        'cmdSetLV
        '
        Me.cmdSetLV.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSetLV.Location = New System.Drawing.Point(726, 535)
        Me.cmdSetLV.Name = "cmdSetLV"
        Me.cmdSetLV.Size = New System.Drawing.Size(120, 37)
        Me.cmdSetLV.TabIndex = 73
        Me.cmdSetLV.Text = "附餐可選數量"
        Me.cmdSetLV.UseVisualStyleBackColor = True
        '
        'cmdSearchItem
        '
        Me.cmdSearchItem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearchItem.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSearchItem.Location = New System.Drawing.Point(8, 492)
        Me.cmdSearchItem.Name = "cmdSearchItem"
        Me.cmdSearchItem.Size = New System.Drawing.Size(89, 38)
        Me.cmdSearchItem.TabIndex = 72
        Me.cmdSearchItem.Text = "品名查詢"
        Me.cmdSearchItem.UseVisualStyleBackColor = True
        Me.cmdSearchItem.Visible = False
        '
        'cmdPasteS2
        '
        Me.cmdPasteS2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPasteS2.Location = New System.Drawing.Point(657, 537)
        Me.cmdPasteS2.Name = "cmdPasteS2"
        Me.cmdPasteS2.Size = New System.Drawing.Size(63, 35)
        Me.cmdPasteS2.TabIndex = 71
        Me.cmdPasteS2.Text = "貼上"
        Me.cmdPasteS2.UseVisualStyleBackColor = True
        Me.cmdPasteS2.Visible = False
        '
        'cmdCopyS2
        '
        Me.cmdCopyS2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopyS2.Location = New System.Drawing.Point(586, 537)
        Me.cmdCopyS2.Name = "cmdCopyS2"
        Me.cmdCopyS2.Size = New System.Drawing.Size(65, 35)
        Me.cmdCopyS2.TabIndex = 66
        Me.cmdCopyS2.Text = "複製"
        Me.cmdCopyS2.UseVisualStyleBackColor = True
        Me.cmdCopyS2.Visible = False
        '
        'cmdSetKDS
        '
        Me.cmdSetKDS.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSetKDS.Location = New System.Drawing.Point(103, 493)
        Me.cmdSetKDS.Name = "cmdSetKDS"
        Me.cmdSetKDS.Size = New System.Drawing.Size(101, 37)
        Me.cmdSetKDS.TabIndex = 53
        Me.cmdSetKDS.Text = "設KDS代碼"
        Me.cmdSetKDS.UseVisualStyleBackColor = True
        Me.cmdSetKDS.Visible = False
        '
        'cmdSetS2
        '
        Me.cmdSetS2.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSetS2.Location = New System.Drawing.Point(124, 536)
        Me.cmdSetS2.Name = "cmdSetS2"
        Me.cmdSetS2.Size = New System.Drawing.Size(105, 39)
        Me.cmdSetS2.TabIndex = 54
        Me.cmdSetS2.Text = "套餐附餐設定"
        Me.cmdSetS2.UseVisualStyleBackColor = True
        '
        'cmdSetColor
        '
        Me.cmdSetColor.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSetColor.Location = New System.Drawing.Point(778, 493)
        Me.cmdSetColor.Name = "cmdSetColor"
        Me.cmdSetColor.Size = New System.Drawing.Size(97, 37)
        Me.cmdSetColor.TabIndex = 46
        Me.cmdSetColor.Text = "顯示顏色"
        Me.cmdSetColor.UseVisualStyleBackColor = True
        '
        'fgItem
        '
        Me.fgItem.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgItem.FixedCols = 0
        Me.fgItem.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgItem.Location = New System.Drawing.Point(7, 3)
        Me.fgItem.Name = "fgItem"
        Me.fgItem.NodeClosedPicture = Nothing
        Me.fgItem.NodeOpenPicture = Nothing
        Me.fgItem.OutlineCol = -1
        Me.fgItem.RowHeightMin = 30
        Me.fgItem.SelectionMode = CType(3, C1.Win.C1FlexGrid.Classic.SelModeSettings)
        Me.fgItem.Size = New System.Drawing.Size(997, 484)
        Me.fgItem.StyleInfo = resources.GetString("fgItem.StyleInfo")
        Me.fgItem.TabIndex = 21
        Me.fgItem.TreeColor = System.Drawing.Color.DarkGray
        Me.fgItem.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'cmdHideItem
        '
        Me.cmdHideItem.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdHideItem.Location = New System.Drawing.Point(459, 493)
        Me.cmdHideItem.Name = "cmdHideItem"
        Me.cmdHideItem.Size = New System.Drawing.Size(101, 37)
        Me.cmdHideItem.TabIndex = 47
        Me.cmdHideItem.Text = "隱藏項目"
        Me.cmdHideItem.UseVisualStyleBackColor = True
        '
        'cmdKPoff
        '
        Me.cmdKPoff.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdKPoff.Location = New System.Drawing.Point(566, 493)
        Me.cmdKPoff.Name = "cmdKPoff"
        Me.cmdKPoff.Size = New System.Drawing.Size(101, 37)
        Me.cmdKPoff.TabIndex = 48
        Me.cmdKPoff.Text = "暫停銷售"
        Me.cmdKPoff.UseVisualStyleBackColor = True
        '
        'cmdSetKPType
        '
        Me.cmdSetKPType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSetKPType.Location = New System.Drawing.Point(358, 493)
        Me.cmdSetKPType.Name = "cmdSetKPType"
        Me.cmdSetKPType.Size = New System.Drawing.Size(101, 37)
        Me.cmdSetKPType.TabIndex = 45
        Me.cmdSetKPType.Text = "設定部門"
        Me.cmdSetKPType.UseVisualStyleBackColor = True
        '
        'cmdSetItemType
        '
        Me.cmdSetItemType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSetItemType.Location = New System.Drawing.Point(257, 493)
        Me.cmdSetItemType.Name = "cmdSetItemType"
        Me.cmdSetItemType.Size = New System.Drawing.Size(101, 37)
        Me.cmdSetItemType.TabIndex = 44
        Me.cmdSetItemType.Text = "設定類別"
        Me.cmdSetItemType.UseVisualStyleBackColor = True
        '
        'cmdAddMenuItem
        '
        Me.cmdAddMenuItem.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdAddMenuItem.Location = New System.Drawing.Point(864, 535)
        Me.cmdAddMenuItem.Name = "cmdAddMenuItem"
        Me.cmdAddMenuItem.Size = New System.Drawing.Size(66, 37)
        Me.cmdAddMenuItem.TabIndex = 40
        Me.cmdAddMenuItem.Text = "&A 新增"
        Me.cmdAddMenuItem.UseVisualStyleBackColor = True
        '
        'cmdOpenCode
        '
        Me.cmdOpenCode.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOpenCode.Location = New System.Drawing.Point(673, 493)
        Me.cmdOpenCode.Name = "cmdOpenCode"
        Me.cmdOpenCode.Size = New System.Drawing.Size(101, 37)
        Me.cmdOpenCode.TabIndex = 49
        Me.cmdOpenCode.Text = "設定時價"
        Me.cmdOpenCode.UseVisualStyleBackColor = True
        '
        'cmdFastAdd
        '
        Me.cmdFastAdd.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdFastAdd.Location = New System.Drawing.Point(459, 535)
        Me.cmdFastAdd.Name = "cmdFastAdd"
        Me.cmdFastAdd.Size = New System.Drawing.Size(121, 39)
        Me.cmdFastAdd.TabIndex = 52
        Me.cmdFastAdd.Text = "複製到其他類別"
        Me.cmdFastAdd.UseVisualStyleBackColor = True
        '
        'cmdItemPromo
        '
        Me.cmdItemPromo.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdItemPromo.Location = New System.Drawing.Point(7, 536)
        Me.cmdItemPromo.Name = "cmdItemPromo"
        Me.cmdItemPromo.Size = New System.Drawing.Size(111, 39)
        Me.cmdItemPromo.TabIndex = 43
        Me.cmdItemPromo.Text = "單品促銷設定"
        Me.cmdItemPromo.UseVisualStyleBackColor = True
        Me.cmdItemPromo.Visible = False
        '
        'cmdDelMenuItem
        '
        Me.cmdDelMenuItem.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdDelMenuItem.Location = New System.Drawing.Point(934, 536)
        Me.cmdDelMenuItem.Name = "cmdDelMenuItem"
        Me.cmdDelMenuItem.Size = New System.Drawing.Size(66, 37)
        Me.cmdDelMenuItem.TabIndex = 41
        Me.cmdDelMenuItem.Text = "&D 刪除"
        Me.cmdDelMenuItem.UseVisualStyleBackColor = True
        '
        'cmdSortSelectedItem
        '
        Me.cmdSortSelectedItem.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSortSelectedItem.Location = New System.Drawing.Point(235, 535)
        Me.cmdSortSelectedItem.Name = "cmdSortSelectedItem"
        Me.cmdSortSelectedItem.Size = New System.Drawing.Size(106, 39)
        Me.cmdSortSelectedItem.TabIndex = 50
        Me.cmdSortSelectedItem.Text = "選擇項目排序"
        Me.cmdSortSelectedItem.UseVisualStyleBackColor = True
        '
        'cmdCopyAll
        '
        Me.cmdCopyAll.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdCopyAll.Location = New System.Drawing.Point(347, 535)
        Me.cmdCopyAll.Name = "cmdCopyAll"
        Me.cmdCopyAll.Size = New System.Drawing.Size(107, 39)
        Me.cmdCopyAll.TabIndex = 51
        Me.cmdCopyAll.Text = "本欄往下複製"
        Me.cmdCopyAll.UseVisualStyleBackColor = True
        '
        'cmdSetImage
        '
        Me.cmdSetImage.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdSetImage.Location = New System.Drawing.Point(875, 493)
        Me.cmdSetImage.Name = "cmdSetImage"
        Me.cmdSetImage.Size = New System.Drawing.Size(97, 37)
        Me.cmdSetImage.TabIndex = 42
        Me.cmdSetImage.Text = "設定圖片"
        Me.cmdSetImage.UseVisualStyleBackColor = True
        '
        'C1DockingTabPage3
        '
        Me.C1DockingTabPage3.CaptionText = "口味設定"
        Me.C1DockingTabPage3.Controls.Add(Me.fgNote)
        Me.C1DockingTabPage3.Controls.Add(Me.cmdCopy)
        Me.C1DockingTabPage3.Controls.Add(Me.cmdCopyItems)
        Me.C1DockingTabPage3.Controls.Add(Me.cmdDelMenuNote)
        Me.C1DockingTabPage3.Controls.Add(Me.cmdAddMenuNote)
        Me.C1DockingTabPage3.Controls.Add(Me.cmdCopyType)
        Me.C1DockingTabPage3.Location = New System.Drawing.Point(1, 39)
        Me.C1DockingTabPage3.Name = "C1DockingTabPage3"
        Me.C1DockingTabPage3.Size = New System.Drawing.Size(1007, 577)
        Me.C1DockingTabPage3.TabIndex = 2
        Me.C1DockingTabPage3.Text = "口味設定"
        '
        'fgNote
        '
        Me.fgNote.BackColorFixed = System.Drawing.Color.Yellow
        Me.fgNote.ColumnInfo = "10,1,0,0,0,145,Columns:"
        Me.fgNote.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgNote.Location = New System.Drawing.Point(FGITEM_CtrlFlag, FGITEM_AvailQty)
        Me.fgNote.Name = "fgNote"
        Me.fgNote.NodeClosedPicture = Nothing
        Me.fgNote.NodeOpenPicture = Nothing
        Me.fgNote.OutlineCol = -1
        Me.fgNote.RowHeightMin = 30
        Me.fgNote.SelectionMode = CType(3, C1.Win.C1FlexGrid.Classic.SelModeSettings)
        Me.fgNote.SheetBorder = System.Drawing.SystemColors.ControlLight
        Me.fgNote.Size = New System.Drawing.Size(974, 481)
        Me.fgNote.StyleInfo = resources.GetString("fgNote.StyleInfo")
        Me.fgNote.TabIndex = 21
        Me.fgNote.TreeColor = System.Drawing.Color.DarkGray
        Me.fgNote.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'cmdCopy
        '
        Me.cmdCopy.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopy.Location = New System.Drawing.Point(124, 501)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(116, 64)
        Me.cmdCopy.TabIndex = 44
        Me.cmdCopy.Text = "複製本項到所有類別"
        Me.cmdCopy.UseVisualStyleBackColor = True
        '
        'cmdCopyItems
        '
        Me.cmdCopyItems.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopyItems.Location = New System.Drawing.Point(368, 501)
        Me.cmdCopyItems.Name = "cmdCopyItems"
        Me.cmdCopyItems.Size = New System.Drawing.Size(131, 64)
        Me.cmdCopyItems.TabIndex = 46
        Me.cmdCopyItems.Text = "選擇複製到指定類別"
        Me.cmdCopyItems.UseVisualStyleBackColor = True
        '
        'cmdDelMenuNote
        '
        Me.cmdDelMenuNote.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelMenuNote.Location = New System.Drawing.Point(810, 512)
        Me.cmdDelMenuNote.Name = "cmdDelMenuNote"
        Me.cmdDelMenuNote.Size = New System.Drawing.Size(116, 53)
        Me.cmdDelMenuNote.TabIndex = 43
        Me.cmdDelMenuNote.Text = "&D 刪除口味"
        Me.cmdDelMenuNote.UseVisualStyleBackColor = True
        '
        'cmdAddMenuNote
        '
        Me.cmdAddMenuNote.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddMenuNote.Location = New System.Drawing.Point(674, 512)
        Me.cmdAddMenuNote.Name = "cmdAddMenuNote"
        Me.cmdAddMenuNote.Size = New System.Drawing.Size(116, 53)
        Me.cmdAddMenuNote.TabIndex = 42
        Me.cmdAddMenuNote.Text = "&A 新增口味"
        Me.cmdAddMenuNote.UseVisualStyleBackColor = True
        '
        'cmdCopyType
        '
        Me.cmdCopyType.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopyType.Location = New System.Drawing.Point(246, 501)
        Me.cmdCopyType.Name = "cmdCopyType"
        Me.cmdCopyType.Size = New System.Drawing.Size(116, 64)
        Me.cmdCopyType.TabIndex = 45
        Me.cmdCopyType.Text = "全部複製到指定類別"
        Me.cmdCopyType.UseVisualStyleBackColor = True
        '
        'C1DockingTabPage4
        '
        Me.C1DockingTabPage4.CaptionText = "自帶口味"
        Me.C1DockingTabPage4.Controls.Add(Me.pnlAN)
        Me.C1DockingTabPage4.Controls.Add(Me.lblItemName)
        Me.C1DockingTabPage4.Controls.Add(Me.Label6)
        Me.C1DockingTabPage4.Controls.Add(Me.txtItemName)
        Me.C1DockingTabPage4.Location = New System.Drawing.Point(1, 39)
        Me.C1DockingTabPage4.Name = "C1DockingTabPage4"
        Me.C1DockingTabPage4.Size = New System.Drawing.Size(1007, 577)
        Me.C1DockingTabPage4.TabIndex = 3
        Me.C1DockingTabPage4.Text = "自帶口味"
        '
        'pnlAN
        '
        Me.pnlAN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAN.Controls.Add(Me.cmdCopyNote)
        Me.pnlAN.Controls.Add(Me.cmdPasteNote)
        Me.pnlAN.Controls.Add(Me.cmdDel6)
        Me.pnlAN.Controls.Add(Me.cmdAdd6)
        Me.pnlAN.Controls.Add(Me.fgAutoNote)
        Me.pnlAN.Controls.Add(Me.Label1)
        Me.pnlAN.Location = New System.Drawing.Point(34, 56)
        Me.pnlAN.Name = "pnlAN"
        Me.pnlAN.Size = New System.Drawing.Size(429, 509)
        Me.pnlAN.TabIndex = 2
        '
        'cmdCopyNote
        '
        Me.cmdCopyNote.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopyNote.Location = New System.Drawing.Point(FGITEM_Remark, 461)
        Me.cmdCopyNote.Name = "cmdCopyNote"
        Me.cmdCopyNote.Size = New System.Drawing.Size(87, 35)
        Me.cmdCopyNote.TabIndex = 47
        Me.cmdCopyNote.Text = "複製"
        Me.cmdCopyNote.UseVisualStyleBackColor = True
        '
        'cmdPasteNote
        '
        Me.cmdPasteNote.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPasteNote.Location = New System.Drawing.Point(103, 461)
        Me.cmdPasteNote.Name = "cmdPasteNote"
        Me.cmdPasteNote.Size = New System.Drawing.Size(87, 35)
        Me.cmdPasteNote.TabIndex = 46
        Me.cmdPasteNote.Text = "貼上"
        Me.cmdPasteNote.UseVisualStyleBackColor = True
        '
        'cmdDel6
        '
        Me.cmdDel6.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDel6.Location = New System.Drawing.Point(314, 454)
        Me.cmdDel6.Name = "cmdDel6"
        Me.cmdDel6.Size = New System.Drawing.Size(96, 42)
        Me.cmdDel6.TabIndex = 45
        Me.cmdDel6.Text = "刪除口味"
        Me.cmdDel6.UseVisualStyleBackColor = True
        '
        'cmdAdd6
        '
        Me.cmdAdd6.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd6.Location = New System.Drawing.Point(207, 454)
        Me.cmdAdd6.Name = "cmdAdd6"
        Me.cmdAdd6.Size = New System.Drawing.Size(101, 42)
        Me.cmdAdd6.TabIndex = 44
        Me.cmdAdd6.Text = "新增口味"
        Me.cmdAdd6.UseVisualStyleBackColor = True
        '
        'fgAutoNote
        '
        Me.fgAutoNote.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fgAutoNote.FixedCols = 0
        Me.fgAutoNote.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgAutoNote.Location = New System.Drawing.Point(FGITEM_Remark, 39)
        Me.fgAutoNote.Name = "fgAutoNote"
        Me.fgAutoNote.NodeClosedPicture = Nothing
        Me.fgAutoNote.NodeOpenPicture = Nothing
        Me.fgAutoNote.OutlineCol = -1
        Me.fgAutoNote.RowHeightMin = 30
        Me.fgAutoNote.SelectionMode = CType(1, C1.Win.C1FlexGrid.Classic.SelModeSettings)
        Me.fgAutoNote.Size = New System.Drawing.Size(405, 398)
        Me.fgAutoNote.StyleInfo = resources.GetString("fgAutoNote.StyleInfo")
        Me.fgAutoNote.TabIndex = 23
        Me.fgAutoNote.TreeColor = System.Drawing.Color.DarkGray
        Me.fgAutoNote.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(199, FGITEM_FileDate)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "自帶口味項目(AN)設定"
        '
        'lblItemName
        '
        Me.lblItemName.AutoSize = True
        Me.lblItemName.Location = New System.Drawing.Point(32, FGITEM_ImgFile)
        Me.lblItemName.Name = "lblItemName"
        Me.lblItemName.Size = New System.Drawing.Size(52, FGITEM_FileDate)
        Me.lblItemName.TabIndex = 0
        Me.lblItemName.Text = "品項:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(418, FGITEM_FileDate)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(434, FGITEM_FileDate)
        Me.Label6.TabIndex = 48
        Me.Label6.Text = "設定品項的備註欄設AN才能設定自帶口味項目(AN)"
        '
        'txtItemName
        '
        Me.txtItemName.BackColor = System.Drawing.Color.White
        Me.txtItemName.Location = New System.Drawing.Point(107, FGITEM_CtrlFlag)
        Me.txtItemName.Name = "txtItemName"
        Me.txtItemName.ReadOnly = True
        Me.txtItemName.Size = New System.Drawing.Size(236, 30)
        Me.txtItemName.TabIndex = 1
        '
        'C1DockingTabPage5
        '
        Me.C1DockingTabPage5.CaptionText = "其它"
        Me.C1DockingTabPage5.Controls.Add(Me.cmdUnStopItem)
        Me.C1DockingTabPage5.Controls.Add(Me.cmdStopItem)
        Me.C1DockingTabPage5.Controls.Add(Me.fg5)
        Me.C1DockingTabPage5.Controls.Add(Me.cmdDelS2)
        Me.C1DockingTabPage5.Controls.Add(Me.cmdUpdItemName)
        Me.C1DockingTabPage5.Controls.Add(Me.cmdDel5)
        Me.C1DockingTabPage5.Location = New System.Drawing.Point(1, 39)
        Me.C1DockingTabPage5.Name = "C1DockingTabPage5"
        Me.C1DockingTabPage5.Size = New System.Drawing.Size(1007, 577)
        Me.C1DockingTabPage5.TabIndex = 4
        Me.C1DockingTabPage5.Text = "其它"
        '
        'cmdUnStopItem
        '
        Me.cmdUnStopItem.Location = New System.Drawing.Point(272, 420)
        Me.cmdUnStopItem.Name = "cmdUnStopItem"
        Me.cmdUnStopItem.Size = New System.Drawing.Size(108, 57)
        Me.cmdUnStopItem.TabIndex = 31
        Me.cmdUnStopItem.Text = "取消雲端停售品項"
        Me.cmdUnStopItem.UseVisualStyleBackColor = True
        Me.cmdUnStopItem.Visible = False
        '
        'cmdStopItem
        '
        Me.cmdStopItem.Location = New System.Drawing.Point(91, 420)
        Me.cmdStopItem.Name = "cmdStopItem"
        Me.cmdStopItem.Size = New System.Drawing.Size(108, 57)
        Me.cmdStopItem.TabIndex = 30
        Me.cmdStopItem.Text = "取得雲端停售品項"
        Me.cmdStopItem.UseVisualStyleBackColor = True
        Me.cmdStopItem.Visible = False
        '
        'fg5
        '
        Me.fg5.ColumnInfo = "10,0,0,0,0,145,Columns:"
        Me.fg5.FixedCols = 0
        Me.fg5.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fg5.Location = New System.Drawing.Point(FGITEM_R2, FGITEM_AvailQty)
        Me.fg5.Name = "fg5"
        Me.fg5.NodeClosedPicture = Nothing
        Me.fg5.NodeOpenPicture = Nothing
        Me.fg5.OutlineCol = -1
        Me.fg5.RowHeightMin = 30
        Me.fg5.SelectionMode = CType(3, C1.Win.C1FlexGrid.Classic.SelModeSettings)
        Me.fg5.Size = New System.Drawing.Size(817, 357)
        Me.fg5.StyleInfo = resources.GetString("fg5.StyleInfo")
        Me.fg5.TabIndex = 26
        Me.fg5.TreeColor = System.Drawing.Color.DarkGray
        Me.fg5.VisualStyle = CType(5, C1.Win.C1FlexGrid.VisualStyle)
        '
        'cmdDelS2
        '
        Me.cmdDelS2.Location = New System.Drawing.Point(859, 225)
        Me.cmdDelS2.Name = "cmdDelS2"
        Me.cmdDelS2.Size = New System.Drawing.Size(108, 68)
        Me.cmdDelS2.TabIndex = 29
        Me.cmdDelS2.Text = "移除未使用的S2項目"
        Me.cmdDelS2.UseVisualStyleBackColor = True
        '
        'cmdUpdItemName
        '
        Me.cmdUpdItemName.Location = New System.Drawing.Point(859, 47)
        Me.cmdUpdItemName.Name = "cmdUpdItemName"
        Me.cmdUpdItemName.Size = New System.Drawing.Size(108, 57)
        Me.cmdUpdItemName.TabIndex = 27
        Me.cmdUpdItemName.Text = "確認寫入"
        Me.cmdUpdItemName.UseVisualStyleBackColor = True
        '
        'cmdDel5
        '
        Me.cmdDel5.Location = New System.Drawing.Point(859, 149)
        Me.cmdDel5.Name = "cmdDel5"
        Me.cmdDel5.Size = New System.Drawing.Size(108, 60)
        Me.cmdDel5.TabIndex = 28
        Me.cmdDel5.Text = "移除所選的品項"
        Me.cmdDel5.UseVisualStyleBackColor = True
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.ResizeFonts = False
        Me.C1SizerLight1.SetAutoResize(Me, True)
        '
        'fmAP103
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 702)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "fmAP103"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.TabPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage.ResumeLayout(False)
        Me.C1DockingTabPage1.ResumeLayout(False)
        CType(Me.fgMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage2.ResumeLayout(False)
        CType(Me.fgItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage3.ResumeLayout(False)
        CType(Me.fgNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage4.ResumeLayout(False)
        Me.C1DockingTabPage4.PerformLayout()
        Me.pnlAN.ResumeLayout(False)
        Me.pnlAN.PerformLayout()
        CType(Me.fgAutoNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage5.ResumeLayout(False)
        CType(Me.fg5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
