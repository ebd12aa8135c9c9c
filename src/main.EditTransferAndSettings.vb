' Editing, printing, transfer, settings and keyboard handlers for the main form's 20 by 20 block
' grid. Each cell lives in parallel arrays (iType, iYes, iNo, iData1, iData2, and iSel, where -1
' means selected). Cut, copy and delete work on the bounding box of the selected non-empty cells.
' Cut and copy fill the iClip arrays, and paste places them with the single selected cell as the
' top-left anchor. Timer1 finds, opens and polls a serial port, and SerialPort1_DataReceived hands
' each reply line to AnalogDataShow on the UI thread, with the flags iMiconWrite and iCommDataRecv
' keeping polling, reading and the transfer dialog apart. Settings pass through three layers
' (built-in values, the .ini.default file beside the program, then the user's .ini), read and
' written in one fixed field order.
Imports System.Data.OleDb
Imports System.Text
Imports System.IO
Imports System.IO.Ports
Imports System.Drawing.Printing

Partial Public Class main
    Inherits System.Windows.Forms.Form

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '印刷
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Prints one page per call, and currentPage is shared state that advances each call and
        ' picks which tile of the grid this page shows. Each page holds ix by iy blocks, drawn at
        ' page-local positions by block_change, with the grid coordinates it covers printed at its
        ' four corners.
        Dim ix, iy, iPageX, iPageY, ixx, iyy As Integer
        Dim sStr As String = ""
        Dim fo As Font
        Dim fm As StringFormat = StringFormat.GenericTypographic

        ' Blocks that fit across and down, leaving room for one arrow and a 50-unit margin;
        ' assigning the Double quotient to Integer rounds it to the nearest whole number.
        ix = (e.PageBounds.Width - DefArrowSizeX - 50) / (DefBlockSizeX + DefArrowSizeX)
        iy = (e.PageBounds.Height - DefArrowSizeY - 50) / (DefBlockSizeY + DefArrowSizeY)

        ' For a chosen page range, the first call jumps currentPage to FromPage; this happens only
        ' while currentPage is still 1.
        If e.PageSettings.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.SomePages And currentPage = 1 Then
            currentPage = e.PageSettings.PrinterSettings.FromPage
        End If

        ' Pages are numbered row by row, with Int(19 / ix + 1) pages across the 20 columns.
        ' Example: ix = 5 gives 4 pages across, so page 6 yields iPageX = (5 Mod 4) + 1 = 2 and
        ' iPageY = Int(5 / 4 + 1) = 2, showing columns 5 to 9.
        iPageX = (currentPage - 1) Mod Int(19 / ix + 1) + 1
        iPageY = Int((currentPage - 1) / Int(19 / ix + 1) + 1)

        For iyy = 0 To iy - 1
            For ixx = 0 To ix - 1
                ' On the last page of a row or column, positions past column or row 19 are left
                ' blank instead of indexing outside the grid.
                If (0 <= ixx + (iPageX - 1) * ix) And (ixx + (iPageX - 1) * ix < 20) And (0 <= iyy + (iPageY - 1) * iy) And (iyy + (iPageY - 1) * iy < 20) Then
                    block_change(e.Graphics, ixx, iyy, iType(ixx + (iPageX - 1) * ix, iyy + (iPageY - 1) * iy), iYes(ixx + (iPageX - 1) * ix, iyy + (iPageY - 1) * iy), iNo(ixx + (iPageX - 1) * ix, iyy + (iPageY - 1) * iy), iData1(ixx + (iPageX - 1) * ix, iyy + (iPageY - 1) * iy), iData2(ixx + (iPageX - 1) * ix, iyy + (iPageY - 1) * iy), iSel(ixx + (iPageX - 1) * ix, iyy + (iPageY - 1) * iy) <> 0)
                End If
            Next ixx
        Next iyy

        ' Corner labels follow: top-left, top-right, bottom-left, bottom-right. Each one creates
        ' and disposes its own font.
        sStr = "X=" & CStr((iPageX - 1) * ix) & " Y=" & CStr((iPageY - 1) * iy)
        fo = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Bold)
        fm.FormatFlags = 0
        e.Graphics.DrawString(sStr, fo, Brushes.Black, 20, 5, fm)
        fo.Dispose()
        ' After the loops finish, ixx equals ix and iyy equals iy, so ixx - 1 and iyy - 1 give the
        ' page's last column and row; with ix = 5 on iPageX = 2 the top labels read X=5 and X=9.
        sStr = "X=" & CStr((iPageX - 1) * ix + ixx - 1) & " Y=" & CStr((iPageY - 1) * iy)
        fo = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Bold)
        fm.FormatFlags = 0
        e.Graphics.DrawString(sStr, fo, Brushes.Black, e.PageBounds.Width - 90, 5, fm)
        fo.Dispose()

        sStr = "X=" & CStr((iPageX - 1) * ix) & " Y=" & CStr((iPageY - 1) * iy + iyy - 1)
        fo = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Bold)
        fm.FormatFlags = 0
        e.Graphics.DrawString(sStr, fo, Brushes.Black, 20, e.PageBounds.Height - 15, fm)
        fo.Dispose()
        sStr = "X=" & CStr((iPageX - 1) * ix + ixx - 1) & " Y=" & CStr((iPageY - 1) * iy + iyy - 1)
        fo = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Bold)
        fm.FormatFlags = 0
        e.Graphics.DrawString(sStr, fo, Brushes.Black, e.PageBounds.Width - 90, e.PageBounds.Height - 15, fm)
        fo.Dispose()

        currentPage += 1

        ' Printing stops after the last tile, Int(19 / ix + 1) * Int(19 / iy + 1) pages in all, or
        ' after ToPage when a range was chosen. With ix = 5 and iy = 4 that is 4 * 5 = 20 pages.
        If ((Int(19 / ix + 1) * Int(19 / iy + 1)) < currentPage) Or (e.PageSettings.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.SomePages And e.PageSettings.PrinterSettings.ToPage < currentPage) Then
            e.HasMorePages = False
        Else
            e.HasMorePages = True
        End If
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '切取
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ButtonCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCut.Click
        ' Moves the selected blocks into the iClip buffers and empties their grid cells.
        Dim ix, iy As Integer
        Dim iiSel As Integer = 0

        ' The box starts inverted (minimum 20, maximum -1), so the first selected non-empty cell
        ' sets all four edges.
        iClipX1 = 20
        iClipX2 = -1
        iClipY1 = 20
        iClipY2 = -1
        For iy = 0 To 19
            For ix = 0 To 19
                ' Only cells that are both occupied and selected widen the box; selected empty
                ' cells do not.
                If iType(ix, iy) <> 0 And iSel(ix, iy) = -1 Then
                    iiSel = -1
                    If (ix < iClipX1) Then iClipX1 = ix
                    If (iClipX2 < ix) Then iClipX2 = ix
                    If (iy < iClipY1) Then iClipY1 = iy
                    If (iClipY2 < iy) Then iClipY2 = iy
                End If
            Next ix
        Next iy
        ' With no selected block, a message is shown and the iClip arrays keep their earlier
        ' contents.
        If iiSel = 0 Then
            MsgBox(My.Resources.String45.ToString)
            Exit Sub
        End If

        ' The clip has the size of the box. For example, selected blocks at (3,4) and (5,6) give a
        ' 3 by 3 clip.
        iClipSizeX = iClipX2 - iClipX1 + 1
        iClipSizeY = iClipY2 - iClipY1 + 1
        For iy = 0 To iClipSizeY - 1
            For ix = 0 To iClipSizeX - 1
                ' Inside the box, unselected cells are stored as zeros, so paste skips them and
                ' the grid keeps them. Selected cells are copied with their -1 flag and then
                ' zeroed in the grid.
                If iSel(iClipX1 + ix, iClipY1 + iy) = -1 Then
                    iClipType(ix, iy) = iType(iClipX1 + ix, iClipY1 + iy)
                    iClipYes(ix, iy) = iYes(iClipX1 + ix, iClipY1 + iy)
                    iClipNo(ix, iy) = iNo(iClipX1 + ix, iClipY1 + iy)
                    iClipData1(ix, iy) = iData1(iClipX1 + ix, iClipY1 + iy)
                    iClipData2(ix, iy) = iData2(iClipX1 + ix, iClipY1 + iy)
                    iClipSel(ix, iy) = iSel(iClipX1 + ix, iClipY1 + iy)
                    iType(iClipX1 + ix, iClipY1 + iy) = 0
                    iYes(iClipX1 + ix, iClipY1 + iy) = 0
                    iNo(iClipX1 + ix, iClipY1 + iy) = 0
                    iData1(iClipX1 + ix, iClipY1 + iy) = 0
                    iData2(iClipX1 + ix, iClipY1 + iy) = 0
                    iSel(iClipX1 + ix, iClipY1 + iy) = 0
                Else
                    iClipType(ix, iy) = 0
                    iClipYes(ix, iy) = 0
                    iClipNo(ix, iy) = 0
                    iClipData1(ix, iy) = 0
                    iClipData2(ix, iy) = 0
                    iClipSel(ix, iy) = 0
                End If
            Next ix
        Next iy

        Me.Refresh()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'コピー
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ButtonCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCopy.Click
        ' Uses the same box search as cut, but the grid keeps its blocks and loses only their
        ' selection.
        Dim ix, iy As Integer
        Dim iiSel As Integer = 0

        iClipX1 = 20
        iClipX2 = -1
        iClipY1 = 20
        iClipY2 = -1
        For iy = 0 To 19
            For ix = 0 To 19
                If iType(ix, iy) <> 0 And iSel(ix, iy) = -1 Then
                    iiSel = -1
                    If (ix < iClipX1) Then iClipX1 = ix
                    If (iClipX2 < ix) Then iClipX2 = ix
                    If (iy < iClipY1) Then iClipY1 = iy
                    If (iClipY2 < iy) Then iClipY2 = iy
                End If
            Next ix
        Next iy
        If iiSel = 0 Then
            MsgBox(My.Resources.String45.ToString)
            Exit Sub
        End If

        iClipSizeX = iClipX2 - iClipX1 + 1
        iClipSizeY = iClipY2 - iClipY1 + 1
        For iy = 0 To iClipSizeY - 1
            For ix = 0 To iClipSizeX - 1
                ' Copied cells keep iClipSel = -1, so a later paste leaves them selected, while
                ' the originals here are deselected.
                If iSel(iClipX1 + ix, iClipY1 + iy) = -1 Then
                    iClipType(ix, iy) = iType(iClipX1 + ix, iClipY1 + iy)
                    iClipYes(ix, iy) = iYes(iClipX1 + ix, iClipY1 + iy)
                    iClipNo(ix, iy) = iNo(iClipX1 + ix, iClipY1 + iy)
                    iClipData1(ix, iy) = iData1(iClipX1 + ix, iClipY1 + iy)
                    iClipData2(ix, iy) = iData2(iClipX1 + ix, iClipY1 + iy)
                    iClipSel(ix, iy) = iSel(iClipX1 + ix, iClipY1 + iy)
                    iSel(iClipX1 + ix, iClipY1 + iy) = 0
                Else
                    iClipType(ix, iy) = 0
                    iClipYes(ix, iy) = 0
                    iClipNo(ix, iy) = 0
                    iClipData1(ix, iy) = 0
                    iClipData2(ix, iy) = 0
                    iClipSel(ix, iy) = 0
                End If
            Next ix
        Next iy

        Me.Refresh()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '貼付け
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ButtonPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonPaste.Click
        ' Pastes the iClip buffers with the one selected cell as the top-left anchor.
        Dim i, ix, iy As Integer
        Dim iChk1, iChk2 As Integer
        Dim iAx, iAy As Integer
        Dim iSelCnt As Integer = 0

        For iy = 0 To 19
            For ix = 0 To 19
                ' Every selection flag is cleared while counting, so the selection is gone even if
                ' the paste is refused below.
                If iSel(ix, iy) = -1 Then
                    iSel(ix, iy) = 0
                    iSelCnt += 1
                    iAx = ix
                    iAy = iy
                End If
            Next ix
        Next iy
        ' Exactly one selected cell is required; zero or several show a message and stop.
        If iSelCnt <> 1 Then
            MsgBox(My.Resources.String46.ToString)
            Exit Sub
        End If

        iChk1 = 0
        iChk2 = 0
        ' iChk1 marks a non-empty clip cell landing on an occupied grid cell. iChk2 marks any clip
        ' cell, empty or not, that falls outside 0 to 19; an anchor at (18,5) with a 3-wide clip
        ' puts column 20 off the grid and sets it.
        For iy = 0 To iClipSizeY - 1
            For ix = 0 To iClipSizeX - 1
                If 0 <= iAx + ix And iAx + ix < 20 And 0 <= iAy + iy And iAy + iy < 20 Then
                    If iType(iAx + ix, iAy + iy) <> 0 And iClipType(ix, iy) <> 0 Then
                        iChk1 = -1
                    End If
                Else
                    iChk2 = -1
                End If
            Next ix
        Next iy

        ' Starting at vbYes, when there is no conflict neither prompt is shown and the paste goes
        ' ahead.
        i = vbYes
        ' The off-grid prompt comes first. The overlap prompt is asked only after that one is
        ' accepted and only when fAppendCheck is True, so with fAppendCheck False, overlaps are
        ' overwritten without asking.
        If i = vbYes And iChk2 = -1 Then
            i = MsgBox(My.Resources.String47.ToString, MsgBoxStyle.YesNo)
        End If
        If i = vbYes And iChk1 = -1 And fAppendCheck = True Then
            i = MsgBox(My.Resources.String2.ToString, MsgBoxStyle.YesNo)
        End If
        If i = vbNo Then
            Exit Sub
        End If

        ' CtrlZSave is called before any cell is written.
        Call CtrlZSave()
        For iy = 0 To iClipSizeY - 1
            For ix = 0 To iClipSizeX - 1
                ' Empty clip cells leave the grid untouched and off-grid cells are dropped, so a
                ' confirmed partial paste keeps only what fits.
                If iClipType(ix, iy) <> 0 Then
                    If 0 <= iAx + ix And iAx + ix < 20 And 0 <= iAy + iy And iAy + iy < 20 Then
                        iType(iAx + ix, iAy + iy) = iClipType(ix, iy)
                        iYes(iAx + ix, iAy + iy) = iClipYes(ix, iy)
                        iNo(iAx + ix, iAy + iy) = iClipNo(ix, iy)
                        iData1(iAx + ix, iAy + iy) = iClipData1(ix, iy)
                        iData2(iAx + ix, iAy + iy) = iClipData2(ix, iy)
                        iSel(iAx + ix, iAy + iy) = iClipSel(ix, iy)
                    End If
                End If
            Next ix
        Next iy

        iEditState = 1

        Me.Refresh()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '削除
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ButtonDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        ' Clears the selected blocks within their bounding box, then removes every selection flag.
        Dim ix, iy As Integer
        Dim iSx1 As Integer = 20
        Dim iSx2 As Integer = -1
        Dim iSy1 As Integer = 20
        Dim iSy2 As Integer = -1
        Dim iSizeX, iSizeY As Integer
        Dim iiSel As Integer = 0

        For iy = 0 To 19
            For ix = 0 To 19
                If iType(ix, iy) <> 0 And iSel(ix, iy) = -1 Then
                    iiSel = -1
                    If (ix < iSx1) Then iSx1 = ix
                    If (iSx2 < ix) Then iSx2 = ix
                    If (iy < iSy1) Then iSy1 = iy
                    If (iSy2 < iy) Then iSy2 = iy
                End If
            Next ix
        Next iy
        If iiSel = 0 Then
            MsgBox(My.Resources.String45.ToString)
            Exit Sub
        End If

        iSizeX = iSx2 - iSx1 + 1
        iSizeY = iSy2 - iSy1 + 1

        For iy = 0 To iSizeY - 1
            For ix = 0 To iSizeX - 1
                ' Only selected cells are zeroed; unselected blocks inside the box stay.
                If iSel(iSx1 + ix, iSy1 + iy) = -1 Then
                    iType(iSx1 + ix, iSy1 + iy) = 0
                    iYes(iSx1 + ix, iSy1 + iy) = 0
                    iNo(iSx1 + ix, iSy1 + iy) = 0
                    iData1(iSx1 + ix, iSy1 + iy) = 0
                    iData2(iSx1 + ix, iSy1 + iy) = 0
                    iSel(iSx1 + ix, iSy1 + iy) = 0
                End If
            Next ix
        Next iy

        ' Clears all flags, including selected empty cells outside the box, so nothing stays
        ' selected.
        For iy = 0 To 19
            For ix = 0 To 19
                iSel(ix, iy) = 0
            Next ix
        Next iy

        Me.Refresh()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '転送ボタン
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ButtonTransfer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonTransfer.Click

        ' Goes ahead only when block_check returns -1.
        If block_check() <> -1 Then Exit Sub

        ButtonTransfer.Enabled = False

        ' While iMiconWrite is 1, Timer1_Tick returns before searching for, opening or polling the
        ' port.
        iMiconWrite = 1

        ' Keeps the UI responsive while waiting for a read in SerialPort1_DataReceived to clear
        ' iCommDataRecv.
        While iCommDataRecv = 1
            Application.DoEvents()
        End While
        ' This is the same call Timer1 makes once iCommTimeOut reaches 3.
        AnalogDataShow("00")

        ' The port is closed before the dialog opens; Timer1 searches for and reopens it after
        ' iMiconWrite returns to 0.
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        transfer.ShowDialog()
        ' Mono raises Shown only once on a dialog that closed itself in Shown, so each use gets a new one.
        transfer.Dispose()
        iMiconWrite = 0
        ButtonTransfer.Enabled = True
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Wiperコマンド実行結果
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub p_Exited(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Shows a fixed completion message.
        MessageBox.Show("終了しました。")
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '短いPATHを得る
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetShortPath(ByVal path As String) As String
        ' Calls GetShortPathName with a buffer of capacity 1023 and returns the buffer's text; the
        ' length the call returns is not used.
        Dim sb As New StringBuilder(1023)
        GetShortPathName(path, sb, sb.Capacity)
        Return sb.ToString()
    End Function

    Public Shared Function GetCarName() As String
        ' Maps sBODY_TYPE to a Japanese display name for the car body; any value not listed yields
        ' the Else text.
        Dim sBody As String = ""
        If sBODY_TYPE = BODY_TYPE_MINI Then
            sBody = "ミニマイコンカー"
        ElseIf sBODY_TYPE = BODY_TYPE_MC Then
            sBody = "マイコンカー"
        ElseIf sBODY_TYPE = BODY_TYPE_OMNI Then
            sBody = "オムニホイール"
        ElseIf sBODY_TYPE = BODY_TYPE_RACER Then
            sBody = "マイコンレーサー"
        ElseIf sBODY_TYPE = BODY_TYPE_RACERA Then
            sBody = "マイコンレーサーAdvance"
        ElseIf sBODY_TYPE = BODY_TYPE_RACERF Then
            sBody = "ﾏｲｺﾝﾚｰｻｰ(ﾌﾛｰﾁｬｰﾄ版)"
        Else
            sBody = "不明"
        End If

        Return sBody
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'INIファイルオープン
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ini_open()

        ' Built-in defaults come first. get_ini_default then overrides them from the .ini.default
        ' file beside the program, and the user's .ini overrides again, so each later layer wins
        ' field by field.
        sBatchpath = My.Application.Info.DirectoryPath & "\source_r8c_35a"
        sCompilerpath = My.Application.Info.DirectoryPath & "\Renesas\Hew\Tools\Renesas\nc30wa\v544r00"
        sWriterpath = My.Application.Info.DirectoryPath
        sComport = "COM1"
        sRUN_PWM_R = "30"
        sRUN_PWM_L = "30"
        sSENSOR_NOT = "0"
        sXTAL_OUTER = "0"
        sCOM_AUTO = "1"
        sSERVO_CENTER_TIME = "1.50"
        sSERVO_RIGHT_TIME = "2.00"
        sBODY_TYPE = BODY_TYPE_RACERF
        sADVANCE_CENTER_AD = "512"

        ' get_ini_default closes file number 1 before the FileOpen below reuses that number.
        get_ini_default()

        Try
            ' Makes sure the settings folder exists so ini_save can create the file later; any
            ' failure is ignored.
            System.IO.Directory.CreateDirectory(GetSettingPath())
        Catch
        End Try

        Try
            FileOpen(1, GetSettingPath() & "\" & My.Application.Info.AssemblyName & ".ini", OpenMode.Input)

            ' Fields are read in the order ini_save writes them. If the file ends early or a read
            ' fails, the Catch stops reading there and the later fields keep their earlier values.
            Input(1, sComport) 'COMport(使わない)
            Input(1, sRUN_PWM_R) 'PWMパラメータR
            Input(1, sRUN_PWM_L) 'PWMパラメータL
            Input(1, sSENSOR_NOT) '未使用
            Input(1, sXTAL_OUTER) '外部クロック使用時、1をセット
            Input(1, sCOM_AUTO) 'COMport自動認識使用時、1をセット
            Input(1, sSERVO_CENTER_TIME)
            Input(1, sSERVO_RIGHT_TIME)
            Input(1, sBODY_TYPE)
            Input(1, sADVANCE_CENTER_AD)
        Catch
        End Try
        FileClose(1)
    End Sub

    Public Sub get_ini_default()
        Try
            ' If the default file is missing or cannot be opened, the current values are kept.
            FileOpen(1, My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".ini.default", OpenMode.Input)
        Catch
            Exit Sub
        End Try

        Try
            Input(1, sComport) 'COMport(使わない)
            Input(1, sRUN_PWM_R) 'PWMパラメータR
            Input(1, sRUN_PWM_L) 'PWMパラメータL
            Input(1, sSENSOR_NOT) '未使用
            Input(1, sXTAL_OUTER) '外部クロック使用時、1をセット
            Input(1, sCOM_AUTO) 'COMport自動認識使用時、1をセット
            Input(1, sSERVO_CENTER_TIME)
            Input(1, sSERVO_RIGHT_TIME)
            Input(1, sBODY_TYPE)
            Input(1, sADVANCE_CENTER_AD)
        Catch
        End Try
        FileClose(1)
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'INIファイルセーブ
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ini_save()
        Try
            ' If the file cannot be opened for output, nothing is saved and no message is shown.
            FileOpen(1, GetSettingPath() & "\" & My.Application.Info.AssemblyName & ".ini", OpenMode.Output)
        Catch
            Exit Sub
        End Try
        Try
            '現在のパラメータを保存しておく
            sRUN_PWM_L = NumericUpDown_RUN_PWM_L.Text 'PWMパラメータL
            sRUN_PWM_R = NumericUpDown_RUN_PWM_R.Text 'PWMパラメータR

            ' WriteLine puts all ten values on one line as quoted, comma-separated fields, which
            ' Input reads back one per call. Changing this order or count needs the same change in
            ' ini_open and get_ini_default.
            WriteLine(1, sComport, sRUN_PWM_R, sRUN_PWM_L, sSENSOR_NOT, sXTAL_OUTER, sCOM_AUTO, sSERVO_CENTER_TIME, sSERVO_RIGHT_TIME, sBODY_TYPE, sADVANCE_CENTER_AD)
        Catch
            MsgBox("iniファイルが保存できません。", MsgBoxStyle.Critical)
        End Try

        FileClose(1)
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'キー機能
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub main_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim ix, iy As Integer

        ' Runs when the key is not Space and Ctrl alone is not held, and always during an icon
        ' drag or drop. It cancels the rectangle selection and any drag in progress.
        If (e.KeyData <> Keys.Space And Control.ModifierKeys <> Keys.Control) _
            Or (iMouseState = DefMouseIconDrag Or iMouseState = DefMouseIconDrop) Then
            iRectDownX = -1 : iRectDownY = -1 : iRectUpX = -1 : iRectUpY = -1
            ' During a picture drop, the iMove buffers are written back into the grid starting at
            ' iMoveX1, iMoveY1.
            If iMouseState = DefMousePictureDrop Then
                For iy = 0 To iMoveSizeY - 1
                    For ix = 0 To iMoveSizeX - 1
                        iType(iMoveX1 + ix, iMoveY1 + iy) = iMoveType(ix, iy)
                        iYes(iMoveX1 + ix, iMoveY1 + iy) = iMoveYes(ix, iy)
                        iNo(iMoveX1 + ix, iMoveY1 + iy) = iMoveNo(ix, iy)
                        iData1(iMoveX1 + ix, iMoveY1 + iy) = iMoveData1(ix, iy)
                        iData2(iMoveX1 + ix, iMoveY1 + iy) = iMoveData2(ix, iy)
                        iSel(iMoveX1 + ix, iMoveY1 + iy) = iMoveSel(ix, iy)
                    Next ix
                Next iy
            End If
            Picture3.Enabled = False
            Picture3.Visible = False
            iMouseState = DefMouseNone
            Me.Refresh()
        End If

        Select Case e.KeyData
            Case Keys.Control Or Keys.X
                Call ButtonCut_Click(sender, e)

            Case Keys.Control Or Keys.C
                Call ButtonCopy_Click(sender, e)
            Case Keys.Control Or Keys.V
                Call ButtonPaste_Click(sender, e)
            Case Keys.Control Or Keys.Z
                Call CtrlZkey()
            Case Keys.Delete
                ' When either PWM input has focus, Delete is left to that input, so editing a
                ' number does not delete blocks.
                If NumericUpDown_RUN_PWM_R.Focused() = False Then
                    If NumericUpDown_RUN_PWM_L.Focused() = False Then
                        Call ButtonDelete_Click(sender, e)
                    End If
                End If

            Case Keys.F5
                Call ButtonTransfer_Click(sender, e)
            ' Arrow keys move focus to the matching scroll bar.
            Case Keys.Up
                VScroll1.Select()
            Case Keys.Down
                VScroll1.Select()
            Case Keys.Right
                HScroll1.Select()
            Case Keys.Left
                HScroll1.Select()
            ' iScrollState stays 1 while Space is held, until main_KeyUp resets it.
            Case Keys.Space
                iScrollState = 1
        End Select
    End Sub

    Private Sub main_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Space Then
            iScrollState = 0
        End If
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'タイマー
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' These static counters keep their values between ticks.
        Static iComSearchTick As Integer = 0
        Static iComMissTick As Integer = 0
        Dim iComNo As Integer
        Dim sBuf As String

        ' iCommTimeOut counts ticks. From the third tick on, AnalogDataShow("00") runs on every
        ' tick until the counter is reset.
        iCommTimeOut += 1
        If iCommTimeOut >= 3 Then
            AnalogDataShow("00")
        End If

        ' Nothing is searched for or sent during a transfer or while a line is being read.
        If iMiconWrite = 1 Then Exit Sub
        If iCommDataRecv = 1 Then
            Exit Sub
        End If

        If SerialPort1.IsOpen = False Then
            'COMポートが開いていない時、COMポートをみつけに行く
            iComNo = get_com_no()
            iComSearchTick += 1
            If iComNo = -1 Then
                iComMissTick = iComSearchTick
            End If
            ' The port opens only after get_com_no has returned a port on four ticks in a row. A
            ' miss stores the tick count in iComMissTick, so after a miss at tick 7 the
            ' earliest open is tick 11; from start-up with no miss it is tick 4.
            If iComNo <> -1 And iComSearchTick >= iComMissTick + 4 Then
                Try
                    ' The port runs at 38400 baud with 8 data bits, no parity and one stop bit.
                    ' ReadTimeout of 1000 ms limits how long ReadLine in SerialPort1_DataReceived
                    ' can block.
                    SerialPort1.PortName = "COM" & iComNo.ToString
                    SerialPort1.BaudRate = 38400
                    SerialPort1.Parity = Parity.None
                    SerialPort1.DataBits = 8
                    SerialPort1.StopBits = StopBits.One
                    SerialPort1.ReadTimeout = 1000
                    SerialPort1.Open()
                    iComSearchTick = 0
                    iComMissTick = 0
                Catch
                    ' A failed open does not reset the counters, so the next tick that finds a
                    ' port tries again at once.
                    SerialPort1.Close()
                End Try
            End If
        Else
            Try
                ' Each tick sends "A" plus a newline as a poll. A failed write closes the port so
                ' that later ticks search again.
                sBuf = "A" & vbNewLine
                SerialPort1.Write(sBuf, 0, sBuf.Length)
            Catch
                SerialPort1.Close()
            End Try
        End If

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'マイコンから受信データを、A/D画面に表示する
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        ' SerialPort raises this on a worker thread. Setting iCommDataRecv to 1 makes Timer1_Tick
        ' and ButtonTransfer_Click wait while a line is read.
        iCommDataRecv = 1
        Try
            If SerialPort1.IsOpen = True Then
                ' ReadLine blocks until a newline or the 1000 ms timeout; a timeout throws, and
                ' the Catch closes the port.
                recvData = SerialPort1.ReadLine()
                Dim dd As New DataDelegate(AddressOf AnalogDataShow)
                ' Invoke runs AnalogDataShow on the UI thread and waits for it to return.
                Invoke(dd, recvData)
            End If
        Catch
            SerialPort1.Close()
        End Try
        ' The Catch swallows the exception, so this line also runs after a failed read and clears
        ' the flag.
        iCommDataRecv = 0
    End Sub
End Class
