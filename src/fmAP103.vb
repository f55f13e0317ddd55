' Partial designer half of the fmAP103 form: it releases the form's component container on
' disposal and declares the form's docking tab pages, buttons, helper object and string fields. It
' also fixes the column positions of four grids: menu types, items, notes and automatic notes.
' Code elsewhere in the class can then reach a grid cell through a named constant instead of a
' bare index.
Imports ADODB
Imports C1.Win.C1FlexGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fmAP103
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's own cleanup still runs even if disposing the
        ' component container throws.
        Try
            ' The container is released only when disposing is True, that is on an explicit
            ' Dispose call, and is skipped when the designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal always runs last, after the form's own components are released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers in the class attach to these tab pages and buttons through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents C1DockingTabPage4 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents C1DockingTabPage5 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cmdLoadTCFile As Button
    Friend WithEvents cmdLoadPCFile As Button
    Friend WithEvents cmdCopyS2 As Button
    Friend WithEvents cmdPasteS2 As Button
    Friend WithEvents cmdSearchItem As Button
    Friend WithEvents cmdSetLV As Button
    Friend WithEvents cmdUnStopItem As Button
    Friend WithEvents cmdStopItem As Button

    Dim moConvJP As cmConvJP

    Dim msCalcPromo As String

    '---------------------------------------------------------------------------
    '定数
    '---------------------------------------------------------------------------

    '---------------------------------------------------------------------------
    'SQL文（基本文）の設定
    '---------------------------------------------------------------------------
    Dim msSQLMenuType As String
    Dim msSQLMenuItem As String

    '---------------------------------------------------------------------------
    '移動時備考(テーブル項目保持）
    '---------------------------------------------------------------------------
    Dim mvCustItemRemark As String

    '---------------------------------------------------------------------------
    'Grid列の定義
    '---------------------------------------------------------------------------
    'メニュー
    Const FGMENU_Rno As Integer = 0
    ''' <summary>
    ''' Menu grid columns start with the row number at 0, followed by type number and name; the
    ''' three price captions sit together at 3 to 5.
    ''' </summary>
    Const FGMENU_TypeNo As Integer = 1
    Const FGMENU_TypeName As Integer = 2
    Const FGMENU_Price1Cap As Integer = 3
    Const FGMENU_Price2Cap As Integer = 4
    Const FGMENU_Price3Cap As Integer = 5
    Const FGMENU_discount As Integer = 6
    Const FGMENU_Remark As Integer = 7
    Const FGMENU_filedate As Integer = 8
    Const FGMENU_upddate As Integer = 9

    ''アイテム
    Const FGITEM_RNo As Integer = 0
    ''' <summary>
    ''' Item grid columns start the same way, row number at 0 and type number at 1, with the three
    ''' prices at 4 to 6.
    ''' </summary>
    Const FGITEM_TypeNo As Integer = 1
    Const FGITEM_ItemNo As Integer = 2
    Const FGITEM_ItemName As Integer = 3
    Const FGITEM_Price1 As Integer = 4
    Const FGITEM_Price2 As Integer = 5
    Const FGITEM_Price3 As Integer = 6
    Const FGITEM_KPType As Integer = 7
    Const FGITEM_OpenCode As Integer = 8
    Const FGITEM_ItemType As Integer = 9
    Const FGITEM_ItemCode As Integer = 11
    Const FGITEM_CtrlFlag As Integer = 12
    Const FGITEM_AvailTime As Integer = 13
    Const FGITEM_AvailQty As Integer = 14
    Const FGITEM_ImgFile As Integer = 15
    Const FGITEM_R1 As Integer = 16

    ''備考
    Const FGNOTE_RNo As Integer = 0
    ''' <summary>
    ''' Note grid columns run 0 to 6.
    ''' </summary>
    Const FGNOTE_TypeNo As Integer = 1
    Const FGNOTE_ListNo As Integer = 2
    Const FGNOTE_ItemNote As Integer = 3
    Const FGNOTE_Remark As Integer = 4
    Const FGNOTE_FileDate As Integer = 5
    Const FGNOTE_UpdDate As Integer = 6

    ''自動注意書
    Const FGAutoNote_RNo As Integer = 0
    ''' <summary>
    ''' The automatic note grid uses the same seven positions as the note grid, so matching
    ''' constants in the two groups hold equal values.
    ''' </summary>
    Const FGAutoNote_TypeNo As Integer = 1
    Const FGAutoNote_ListNo As Integer = 2
    Const FGAutoNote_ItemNote As Integer = 3
    Const FGAutoNote_Remark As Integer = 4
    Const FGAutoNote_FileDate As Integer = 5
    Const FGAutoNote_UpdDate As Integer = 6

    '---------------------------------------------------------------------------
    '処理モード設定
    '---------------------------------------------------------------------------
End Class
