<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmSetS2Item
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmSetS2Item))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblProgID = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.fgItem = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmdSortSetItems = New System.Windows.Forms.Button()
        Me.cmdS2KPtype = New System.Windows.Forms.Button()
        Me.cmdCopyDown = New System.Windows.Forms.Button()
        Me.cmdCopyS2 = New System.Windows.Forms.Button()
        Me.cmdSelectS2 = New System.Windows.Forms.Button()
        Me.cmdDelS2 = New System.Windows.Forms.Button()
        Me.cmdAddS2 = New System.Windows.Forms.Button()
        Me.cmdAutoSetQty = New System.Windows.Forms.Button()
        Me.cmdAutoSetKPtype = New System.Windows.Forms.Button()
        Me.cmdAutoSetColor = New System.Windows.Forms.Button()
        Me.cmdPasteS2 = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.lblProgID)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(793, 40)
        Me.pnlTop.TabIndex = 3
        '
        'lblProgID
        '
        Me.lblProgID.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblProgID.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgID.Location = New System.Drawing.Point(12, 7)
        Me.lblProgID.Name = "lblProgID"
        Me.lblProgID.Size = New System.Drawing.Size(122, 26)
        Me.lblProgID.TabIndex = 1
        Me.lblProgID.Text = "SetS2Item"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(158, 2)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(469, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "附餐設定"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 553)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(793, 41)
        Me.pnlBottom.TabIndex = 4
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(12, 2)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(652, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(671, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(108, 35)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "離開"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.ResizeFonts = False
        '
        'fgItem
        '
        Me.fgItem.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.fgItem.ColumnInfo = "10,0,0,0,0,130,Columns:"
        Me.fgItem.FixedCols = 0
        Me.fgItem.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.fgItem.Location = New System.Drawing.Point(12, 47)
        Me.fgItem.Name = "fgItem"
        Me.fgItem.NodeClosedPicture = Nothing
        Me.fgItem.NodeOpenPicture = Nothing
        Me.fgItem.OutlineCol = -1
        Me.fgItem.RowHeightMin = 30
        Me.fgItem.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionListBox
        Me.fgItem.Size = New System.Drawing.Size(769, 413)
        Me.fgItem.StyleInfo = resources.GetString("fgItem.StyleInfo")
        Me.fgItem.TabIndex = 24
        Me.fgItem.TreeColor = System.Drawing.Color.DarkGray
        Me.fgItem.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'cmdSortSetItems
        '
        Me.cmdSortSetItems.Location = New System.Drawing.Point(655, 507)
        Me.cmdSortSetItems.Name = "cmdSortSetItems"
        Me.cmdSortSetItems.Size = New System.Drawing.Size(121, 35)
        Me.cmdSortSetItems.TabIndex = 68
        Me.cmdSortSetItems.Text = "選擇項目排序"
        Me.cmdSortSetItems.UseVisualStyleBackColor = True
        '
        'cmdS2KPtype
        '
        Me.cmdS2KPtype.Location = New System.Drawing.Point(393, 507)
        Me.cmdS2KPtype.Name = "cmdS2KPtype"
        Me.cmdS2KPtype.Size = New System.Drawing.Size(87, 35)
        Me.cmdS2KPtype.TabIndex = 67
        Me.cmdS2KPtype.Text = "暫停銷售"
        Me.cmdS2KPtype.UseVisualStyleBackColor = True
        '
        'cmdCopyDown
        '
        Me.cmdCopyDown.Location = New System.Drawing.Point(204, 507)
        Me.cmdCopyDown.Name = "cmdCopyDown"
        Me.cmdCopyDown.Size = New System.Drawing.Size(87, 35)
        Me.cmdCopyDown.TabIndex = 66
        Me.cmdCopyDown.Text = "往下複製"
        Me.cmdCopyDown.UseVisualStyleBackColor = True
        '
        'cmdCopyS2
        '
        Me.cmdCopyS2.Location = New System.Drawing.Point(18, 507)
        Me.cmdCopyS2.Name = "cmdCopyS2"
        Me.cmdCopyS2.Size = New System.Drawing.Size(87, 35)
        Me.cmdCopyS2.TabIndex = 65
        Me.cmdCopyS2.Text = "複製"
        Me.cmdCopyS2.UseVisualStyleBackColor = True
        '
        'cmdSelectS2
        '
        Me.cmdSelectS2.Location = New System.Drawing.Point(655, 466)
        Me.cmdSelectS2.Name = "cmdSelectS2"
        Me.cmdSelectS2.Size = New System.Drawing.Size(121, 35)
        Me.cmdSelectS2.TabIndex = 64
        Me.cmdSelectS2.Text = "選取品項"
        Me.cmdSelectS2.UseVisualStyleBackColor = True
        '
        'cmdDelS2
        '
        Me.cmdDelS2.Location = New System.Drawing.Point(520, 466)
        Me.cmdDelS2.Name = "cmdDelS2"
        Me.cmdDelS2.Size = New System.Drawing.Size(121, 35)
        Me.cmdDelS2.TabIndex = 63
        Me.cmdDelS2.Text = "&D 刪除附餐"
        Me.cmdDelS2.UseVisualStyleBackColor = True
        '
        'cmdAddS2
        '
        Me.cmdAddS2.Location = New System.Drawing.Point(393, 466)
        Me.cmdAddS2.Name = "cmdAddS2"
        Me.cmdAddS2.Size = New System.Drawing.Size(121, 35)
        Me.cmdAddS2.TabIndex = 62
        Me.cmdAddS2.Text = "&A 新增附餐"
        Me.cmdAddS2.UseVisualStyleBackColor = True
        '
        'cmdAutoSetQty
        '
        Me.cmdAutoSetQty.Location = New System.Drawing.Point(204, 466)
        Me.cmdAutoSetQty.Name = "cmdAutoSetQty"
        Me.cmdAutoSetQty.Size = New System.Drawing.Size(87, 35)
        Me.cmdAutoSetQty.TabIndex = 61
        Me.cmdAutoSetQty.Text = "帶入數量"
        Me.cmdAutoSetQty.UseVisualStyleBackColor = True
        '
        'cmdAutoSetKPtype
        '
        Me.cmdAutoSetKPtype.Location = New System.Drawing.Point(111, 466)
        Me.cmdAutoSetKPtype.Name = "cmdAutoSetKPtype"
        Me.cmdAutoSetKPtype.Size = New System.Drawing.Size(87, 35)
        Me.cmdAutoSetKPtype.TabIndex = 60
        Me.cmdAutoSetKPtype.Text = "部門"
        Me.cmdAutoSetKPtype.UseVisualStyleBackColor = True
        '
        'cmdAutoSetColor
        '
        Me.cmdAutoSetColor.Location = New System.Drawing.Point(18, 466)
        Me.cmdAutoSetColor.Name = "cmdAutoSetColor"
        Me.cmdAutoSetColor.Size = New System.Drawing.Size(87, 35)
        Me.cmdAutoSetColor.TabIndex = 59
        Me.cmdAutoSetColor.Text = "顏色"
        Me.cmdAutoSetColor.UseVisualStyleBackColor = True
        '
        'cmdPasteS2
        '
        Me.cmdPasteS2.Location = New System.Drawing.Point(111, 507)
        Me.cmdPasteS2.Name = "cmdPasteS2"
        Me.cmdPasteS2.Size = New System.Drawing.Size(87, 35)
        Me.cmdPasteS2.TabIndex = 70
        Me.cmdPasteS2.Text = "貼上"
        Me.cmdPasteS2.UseVisualStyleBackColor = True
        '
        'fmSetS2Item
        '
        Me.C1SizerLight1.SetAutoResize(Me, True)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(793, 594)
        Me.Controls.Add(Me.cmdPasteS2)
        Me.Controls.Add(Me.cmdSortSetItems)
        Me.Controls.Add(Me.cmdS2KPtype)
        Me.Controls.Add(Me.cmdCopyDown)
        Me.Controls.Add(Me.cmdCopyS2)
        Me.Controls.Add(Me.cmdSelectS2)
        Me.Controls.Add(Me.cmdDelS2)
        Me.Controls.Add(Me.cmdAddS2)
        Me.Controls.Add(Me.cmdAutoSetQty)
        Me.Controls.Add(Me.cmdAutoSetKPtype)
        Me.Controls.Add(Me.cmdAutoSetColor)
        Me.Controls.Add(Me.fgItem)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Name = "fmSetS2Item"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fmSetS2Item"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblProgID As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents fgItem As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents cmdSortSetItems As System.Windows.Forms.Button
    Friend WithEvents cmdS2KPtype As System.Windows.Forms.Button
    Friend WithEvents cmdCopyDown As System.Windows.Forms.Button
    Friend WithEvents cmdCopyS2 As System.Windows.Forms.Button
    Friend WithEvents cmdSelectS2 As System.Windows.Forms.Button
    Friend WithEvents cmdDelS2 As System.Windows.Forms.Button
    Friend WithEvents cmdAddS2 As System.Windows.Forms.Button
    Friend WithEvents cmdAutoSetQty As System.Windows.Forms.Button
    Friend WithEvents cmdAutoSetKPtype As System.Windows.Forms.Button
    Friend WithEvents cmdAutoSetColor As System.Windows.Forms.Button
    Friend WithEvents cmdPasteS2 As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
End Class
