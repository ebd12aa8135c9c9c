' Declares the state and controls of the main editing form, a grid editor in which each cell is
' described by parallel 21-by-21 arrays holding a symbol code, "yes" and "no" destinations, two
' data values and a selection flag. The same six-array layout is repeated for a move buffer, a
' clipboard, an undo store and a redo buffer, so moving one cell between them means copying the
' matching element of all six arrays. Alongside sit mouse, scroll and edit state,
' serial-communication flags, and native imports for a device lookup, a tick counter and short
' path names. Option Strict Off permits implicit narrowing conversions and late binding across the
' whole class.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.ControlChars
Imports System
Imports System.Text
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class main
    Inherits System.Windows.Forms.Form

#Region "変数"
    '通信用
    Private Declare Auto Function searchComName Lib "search_devicemanager.dll" (ByVal comName As String) As Integer

    ''' <summary>
    ''' GetTickCount returns milliseconds since Windows started as an unsigned 32-bit count, so in
    ''' an Integer it turns negative after about 24.9 days and wraps after about 49.7 days; elapsed
    ''' time is only reliable as the difference of two readings.
    ''' </summary>
    Private Declare Function GetTickCount Lib "kernel32" () As Integer

    ''' <summary>
    ''' Writes the 8.3 short form of an existing path into the StringBuilder, whose capacity must be
    ''' passed as cchBuffer in characters; it returns the length written, the size needed when the
    ''' buffer is too small, or 0 on failure.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetShortPathName", CharSet:=CharSet.Auto)> _
    Private Shared Function GetShortPathName(<MarshalAs(UnmanagedType.LPTStr)> ByVal lpszLongPath As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpszShortPath As StringBuilder, ByVal cchBuffer As Integer) As Integer
    End Function


    '------ 移動用 ------
    Dim iMoveType(20, 20) As Integer        '1つ前の記号
    ''' <summary>
    ''' Each array has upper bound 20 in both dimensions, so it holds 21 x 21 = 441 cells indexed 0
    ''' to 20; all six move arrays must be indexed with the same pair so one cell's fields stay
    ''' together.
    ''' </summary>
    Dim iMoveYes(20, 20) As Integer         '「はい」の行き先
    Dim iMoveNo(20, 20) As Integer          '「いいえ」の行き先
    Dim iMoveData1(20, 20) As Integer       '1つ前のデータ1
    Dim iMoveData2(20, 20) As Integer       '1つ前のデータ2
    Dim iMoveSel(20, 20) As Boolean         '選択フラグ
    ''' <summary>
    ''' Sizes used as element counts along a dimension must stay at or below 21, or loops over these
    ''' arrays run past index 20.
    ''' </summary>
    Dim iMoveSizeX As Integer               'データの大きさX
    Dim iMoveSizeY As Integer               'データの大きさY
    Dim iMoveX1 As Integer                  'データの位置X
    Dim iMoveY1 As Integer                  'データの位置Y
    Dim iMoveX2 As Integer                  'データの位置X
    Dim iMoveY2 As Integer                  'データの位置Y

    '------ データクリップ用 ------
    Dim iClipType(20, 20) As Integer        '記号
    ''' <summary>
    ''' The clip arrays have exactly the move arrays' shape, so a block copies element by element
    ''' with the same indices and no bounds conversion.
    ''' </summary>
    Dim iClipYes(20, 20) As Integer         '「はい」の行き先
    Dim iClipNo(20, 20) As Integer          '「いいえ」の行き先
    Dim iClipData1(20, 20) As Integer       'データ1
    Dim iClipData2(20, 20) As Integer       'データ2
    Dim iClipSel(20, 20) As Boolean         '選択フラグ
    ''' <summary>
    ''' These mirror the move block's size and position fields one for one.
    ''' </summary>
    Dim iClipSizeX As Integer               'データの大きさX
    Dim iClipSizeY As Integer               'データの大きさY
    Dim iClipX1 As Integer                  'データの位置X
    Dim iClipY1 As Integer                  'データの位置Y
    Dim iClipX2 As Integer                  'データの位置X
    Dim iClipY2 As Integer                  'データの位置Y

    '------ undo/redo用スタック ------
    Dim iCtrlZType(20, 20) As Integer        '1つ前の記号
    ''' <summary>
    ''' Each undo array is a single grid, so together they hold one saved state of all 441 cells
    ''' rather than several levels.
    ''' </summary>
    Dim iCtrlZYes(20, 20) As Integer         '「はい」の行き先
    Dim iCtrlZNo(20, 20) As Integer          '「いいえ」の行き先
    Dim iCtrlZData1(20, 20) As Integer       '1つ前のデータ1
    Dim iCtrlZData2(20, 20) As Integer       '1つ前のデータ2
    Dim iCtrlZSel(20, 20) As Boolean         '選択フラグ
    '------ redo用バッファ ------
    Dim iCtrlZ2Type(20, 20) As Integer        '1つ後の記号
    ''' <summary>
    ''' Like the undo arrays, the redo arrays hold one full grid state.
    ''' </summary>
    Dim iCtrlZ2Yes(20, 20) As Integer         '「はい」の行き先
    Dim iCtrlZ2No(20, 20) As Integer          '「いいえ」の行き先
    Dim iCtrlZ2Data1(20, 20) As Integer       '1つ後のデータ1
    Dim iCtrlZ2Data2(20, 20) As Integer       '1つ後のデータ2
    Dim iCtrlZ2Sel(20, 20) As Boolean         '選択フラグ

    '------ ワーク用 ------
    Dim work(20, 20) As Integer
    ''' <summary>
    ''' Scratch grids of the same 21 x 21 shape, for intermediate results that must not touch the
    ''' live or saved grids.
    ''' </summary>
    Dim work2(20, 20) As Integer

    '------ 拡大表示用オフセット ------
    Dim iDownX As Integer
    Dim iDownY As Integer
    Dim iUpX As Integer
    Dim iUpY As Integer
    Dim iRectDownX As Integer
    Dim iRectDownY As Integer
    Dim iRectUpX As Integer
    Dim iRectUpY As Integer
    Dim iOldX As Integer
    Dim iOldY As Integer
    ''' <summary>
    ''' Both arrays have 21 entries, indices 0 to 20.
    ''' </summary>
    Dim iOldX_R_Before(20) As Integer
    Dim iOldY_R_Before(20) As Integer

    '------ マウスの状態 ------
    Dim iMouseState As Integer
    ''' <summary>
    ''' iMouseState is meant to hold one of these three values; 0 is the state with no drag in
    ''' progress.
    ''' </summary>
    Const DefMouseNone As Integer = 0
    Const DefMousePictureDrag As Integer = 1
    Const DefMousePictureDrop As Integer = 2

    '------ 編集状態 ------
    Dim iEditState As Integer
    Dim iScrollState As Integer
    ''' <summary>
    ''' Rectangle is a structure, so StartRect starts as an empty rectangle at 0,0 rather than
    ''' Nothing.
    ''' </summary>
    Dim StartRect As Rectangle

    '------- ボタン表示用 -------
    Dim Buttons() As System.Windows.Forms.Button

    '------ ページ数 -------
    Dim currentPage As Integer

    Dim iFileOpen As Integer
    Dim iMiconWrite As Integer     '1=誤配線でセーブできない 0=セーブ可能
    Dim iCommDataRecv As Integer   'シリアルポート データ受信中
    Dim iCommTimeOut As Integer    'シリアルポート タイムアウト

    Dim fCommOpen As Integer = 0   'GUI用 通信中フラグ
    Dim recvData As String         'GUI用 データ受信処理バッファ
    ''' <summary>
    ''' Both completion flags start False, so any wait on them lasts until a handler sets them.
    ''' </summary>
    Dim fLoadEnd As Boolean = False 'VBS処理終了
    Dim fVbsEnd As Boolean = False
    Dim fAppendCheck As Boolean = True 'ファイル拡張子自動追加チェック有効

    ' マウスボタン(ラジコン操作用)
    Dim MouseButtonsRight As Integer
    Dim fMouseButtonsRight As Boolean

    Dim iNumericUpDown_RUN_PWM_L_MouseWheel As Integer
    Dim iNumericUpDown_RUN_PWM_R_MouseWheel As Integer
    Dim iPicture1_MouseWheel_VScroll As Integer
    Dim fPicture1_MouseOn As Integer
    Dim fNumericUpDown_MouseOn As Integer
#End Region

    ''' <summary>
    ''' InitializeComponent must run first because it creates every control field below; until then
    ''' they are Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not when called from
        ' finalization, where they may already be gone.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form's cleanup runs in both cases, after the components.
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The two dialogs are not declared WithEvents, so their events cannot be bound by Handles
    ''' clauses.
    ''' </summary>
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls; assigning a new object to a field
    ''' moves its handlers to that object.
    ''' </summary>
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents Picture2 As System.Windows.Forms.Panel
    Public WithEvents HScroll1 As System.Windows.Forms.HScrollBar
    Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents Button4 As System.Windows.Forms.Button
    Public WithEvents Button5 As System.Windows.Forms.Button
    Public WithEvents Button6 As System.Windows.Forms.Button
    Public WithEvents Button7 As System.Windows.Forms.Button
    Public WithEvents Button8 As System.Windows.Forms.Button
    Public WithEvents Button9 As System.Windows.Forms.Button
    Public WithEvents Button10 As System.Windows.Forms.Button
    Public WithEvents Button11 As System.Windows.Forms.Button
    Public WithEvents Button12 As System.Windows.Forms.Button
    Public WithEvents Button13 As System.Windows.Forms.Button
    Public WithEvents Button14 As System.Windows.Forms.Button
    Public WithEvents Button15 As System.Windows.Forms.Button
    Public WithEvents Button16 As System.Windows.Forms.Button
    Public WithEvents ButtonCut As System.Windows.Forms.Button
    Public WithEvents ButtonCopy As System.Windows.Forms.Button
    Public WithEvents ButtonPaste As System.Windows.Forms.Button
    Public WithEvents ButtonDelete As System.Windows.Forms.Button
    Public WithEvents ButtonTransfer As System.Windows.Forms.Button
    Public WithEvents Picture3 As System.Windows.Forms.PictureBox
    Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Public WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    ''' <summary>
    ''' Declared as ReceivingSerialPort rather than the base serial port type, so handlers can bind
    ''' to that type's own events.
    ''' </summary>
    Public WithEvents SerialPort1 As ReceivingSerialPort
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ComboBoxType As System.Windows.Forms.ComboBox
    Public WithEvents GroupBox_Line As System.Windows.Forms.GroupBox
    Public WithEvents RadioButton_Black As System.Windows.Forms.RadioButton
    Public WithEvents RadioButton_White As System.Windows.Forms.RadioButton
    Public WithEvents GroupBox_Pwm As System.Windows.Forms.GroupBox
    Public WithEvents NumericUpDown_RUN_PWM_R As System.Windows.Forms.NumericUpDown
    Public WithEvents NumericUpDown_RUN_PWM_L As System.Windows.Forms.NumericUpDown
    Public WithEvents ButtonSimulator As System.Windows.Forms.Button
    Public WithEvents mnu_print As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu_OpenDevicemanager As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu_logGet As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu_FirmwareWrite As System.Windows.Forms.ToolStripMenuItem

End Class
