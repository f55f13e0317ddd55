<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVSPBlank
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
        Me.vsp = New VSPrinter8Lib.VSPrinter
        Me.fgLines = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        CType(Me.fgLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'vsp
        '
        Me.vsp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vsp.Location = New System.Drawing.Point(0, 0)
        Me.vsp.Name = "vsp"
        Me.vsp.Size = New System.Drawing.Size(1000, 700)
        Me.vsp.TabIndex = 0
        '
        'fgLines
        '
        Me.fgLines.Location = New System.Drawing.Point(0, 0)
        Me.fgLines.Name = "fgLines"
        Me.fgLines.Size = New System.Drawing.Size(400, 200)
        Me.fgLines.TabIndex = 1
        Me.fgLines.Visible = False
        '
        'frmVSPBlank
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.vsp)
        Me.Controls.Add(Me.fgLines)
        Me.Name = "frmVSPBlank"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmVSPBlank"
        CType(Me.fgLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents vsp As VSPrinter8Lib.VSPrinter
    Friend WithEvents fgLines As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
End Class
