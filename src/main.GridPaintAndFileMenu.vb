' Edits a 20-by-20 grid of blocks that is drawn in Picture1, which scrolls inside Picture2, and
' handles the file and option menu commands. Mouse moves turn pixel positions into cell
' coordinates. Holding the right button lays blocks along the pointer's path through a one-cell
' clipboard paste. iMouseState drives edge auto-scrolling and a drag in which selected cells are
' lifted into the iMove arrays and shown as a shaped, floating Picture3. Painting draws every
' cell, the selection rectangle and a red trail taken from the point history that the move handler
' records. The menu handlers share iEditState and sFilename, and new and open give up if a
' requested save leaves iEditState at 1.
Partial Public Class main
    Inherits System.Windows.Forms.Form

    Sub Picture1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        ' Static, so the time of the last history push is kept between events.
        Static iOldTick As Integer = 0
        Dim xx As Integer
        Dim mx As Integer
        Dim my As Integer
        Dim dxy As Rectangle
        Dim objPath As New System.Drawing.Drawing2D.GraphicsPath

        ' The comparisons are strict, so a move of 4 pixels on both axes is ignored, while a move
        ' of 5 on either axis is processed. An ignored move also leaves the trail history and the
        ' cell tracking untouched.
        If iOldX - 5 < e.X And e.X < iOldX + 5 And iOldY - 5 < e.Y And e.Y < iOldY + 5 Then Exit Sub

        ' At most once every 250 ms, the trail history shifts down by one slot, filling slots
        ' 1..19 from 0..18. The loop runs downward so that each slot is copied before it is
        ' overwritten. Slot 0 then receives the previous pointer position, not the current one.
        If GetTickCount() - iOldTick >= 250 Then
            iOldTick = GetTickCount()
            For xx = 18 To 0 Step -1
                iOldX_R_Before(xx + 1) = iOldX_R_Before(xx)
                iOldY_R_Before(xx + 1) = iOldY_R_Before(xx)
            Next
            iOldX_R_Before(0) = iOldX
            iOldY_R_Before(0) = iOldY
        End If

        iOldX = e.X
        iOldY = e.Y

        '画面座標→ブロック座標変換
        iX2 = iX
        iY2 = iY
        ' The cell pitch is the block size plus the arrow gap, and the position is shifted by half
        ' a gap first. With a block of 40 and an arrow of 10, e.X = 130 gives Int(125/50) = 2. Int
        ' floors, so pixels left of the first half-gap give -1, which is clamped below.
        iX = Int((e.X - DefArrowSizeX / 2) / (DefBlockSizeX + DefArrowSizeX))
        iY = Int((e.Y - DefArrowSizeY / 2) / (DefBlockSizeY + DefArrowSizeY))
        ' The clamp keeps the indices in 0..19, the bounds of every grid array used here.
        If iX < 0 Then iX = 0
        If 19 < iX Then iX = 19
        If iY < 0 Then iY = 0
        If 19 < iY Then iY = 19

        ToolStripStatusLabel1.Text = "X=" & iX & " Y=" & iY

        ' While the right button is held, the rectangle and all selection flags are cleared. The
        ' trail is then extended by pasting one block only when the pointer stepped exactly one
        ' cell horizontally or vertically. Diagonal steps, or jumps of several cells, paste
        ' nothing.
        If (Control.MouseButtons And MouseButtons.Right) = MouseButtons.Right Then
            iRectDownX = -1
            iRectDownY = -1
            iRectUpX = -1
            iRectUpY = -1
            For my = 0 To 19
                For mx = 0 To 19
                    iSel(mx, my) = 0
                Next
            Next

            xx = 0
            ' The direction is stored as the Yes direction of the previous cell, pointing at the
            ' new cell: right gives 0, down 1, left 2 and up 3. These match the arrow-tab
            ' positions that the drag code draws.
            If iX - 1 = iX2 And iY = iY2 Then
                iClipYes(0, 0) = 0
                xx = 1
            ElseIf iX + 1 = iX2 And iY = iY2 Then
                iClipYes(0, 0) = 2
                xx = 1
            ElseIf iX = iX2 And iY - 1 = iY2 Then
                iClipYes(0, 0) = 1
                xx = 1
            ElseIf iX = iX2 And iY + 1 = iY2 Then
                iClipYes(0, 0) = 3
                xx = 1
            End If
            If xx <> 0 Then
                iClipSizeX = 1
                iClipSizeY = 1
                ' The clipboard cell copies the previous cell, but its Yes direction comes from
                ' the movement rather than from iYes.
                iClipType(0, 0) = iType(iX2, iY2)
                iClipNo(0, 0) = iNo(iX2, iY2)
                iClipData1(0, 0) = iData1(iX2, iY2)
                iClipData2(0, 0) = iData2(iX2, iY2)
                iClipSel(0, 0) = False
                ' The previous cell is marked selected (-1) just before the paste, after the
                ' whole-grid clear above.
                iSel(iX2, iY2) = -1
                ' An empty previous cell is pasted as type 2. Otherwise, a No direction that
                ' collides with the new Yes is rotated to the next one. For example, Yes 3 and No
                ' 3 give No (3+1) And 3 = 0.
                If iType(iX2, iY2) = 0 Then
                    iClipType(0, 0) = 2
                Else
                    If iClipYes(0, 0) = iClipNo(0, 0) Then iClipNo(0, 0) = (iClipYes(0, 0) + 1) And 3
                End If
                ' fAppendCheck is off only for the duration of this paste and is restored straight
                ' after it.
                fAppendCheck = False
                ButtonPaste_Click(sender, e)
                fAppendCheck = True
            End If
            Refresh()
            ' Returning here keeps the drag and auto-scroll state machine below from running while
            ' the right button is held.
            Exit Sub
        End If

        Select Case iMouseState
            Case DefMouseNone
                ' The end corner of the rubber band follows the pointer in Picture1 pixels, but
                ' only after a start corner exists (not -1). Picture1_Paint draws it.
                If iRectDownX <> -1 And iRectDownY <> -1 Then
                    iRectUpX = e.X
                    iRectUpY = e.Y
                End If
                ' xx is reused as the auto-scroll step of 20 scroll units per processed move.
                xx = 20
                If e.X + Picture1.Left < Picture2.Left Then
                    If HScroll1.Value - xx <= 0 Then
                        HScroll1.Value = 0
                    Else
                        HScroll1.Value = HScroll1.Value - xx
                    End If
                    ' Scroll values 0..1000 map linearly onto offsets 0..-(overhang). For example,
                    ' Picture1 is 1200 wide, Picture2 is 600 wide and the value is 500 gives Left
                    ' = -600*500/1000 = -300.
                    Picture1.Left = (-(Picture1.Width - Picture2.Width)) * HScroll1.Value / 1000
                End If
                If Picture2.Left + Picture2.Width < e.X + Picture1.Left Then
                    ' Maximum - LargeChange + 1 is the highest value a WinForms scrollbar reaches
                    ' through user scrolling, so auto-scroll stops where the thumb stops.
                    If HScroll1.Maximum - HScroll1.LargeChange + 1 <= HScroll1.Value + xx Then
                        HScroll1.Value = HScroll1.Maximum - HScroll1.LargeChange + 1
                    Else
                        HScroll1.Value = HScroll1.Value + xx
                    End If
                    Picture1.Left = (-(Picture1.Width - Picture2.Width)) * HScroll1.Value / 1000
                End If
                If e.Y + Picture1.Top < 0 Then
                    If VScroll1.Value - xx <= 0 Then
                        VScroll1.Value = 0
                    Else
                        VScroll1.Value = VScroll1.Value - xx
                    End If
                    Picture1.Top = (-(Picture1.Height - Picture2.Height)) * VScroll1.Value / 1000
                End If
                If Picture2.Height < e.Y + Picture1.Top Then
                    If VScroll1.Maximum - VScroll1.LargeChange + 1 <= VScroll1.Value + xx Then
                        VScroll1.Value = VScroll1.Maximum - VScroll1.LargeChange + 1
                    Else
                        VScroll1.Value = VScroll1.Value + xx
                    End If
                    Picture1.Top = (-(Picture1.Height - Picture2.Height)) * VScroll1.Value / 1000
                End If
                Refresh()
            Case DefMousePictureDrag
                ' These bounds start inverted (20 and -1) so that the first selected cell found
                ' tightens all four of them.
                iMoveX1 = 20
                iMoveX2 = -1
                iMoveY1 = 20
                iMoveY2 = -1
                ' The pressed cell joins the lifted set unless it is empty.
                If iType(iDownX, iDownY) <> 0 Then iSel(iDownX, iDownY) = -1

                '選択範囲対策
                For my = 0 To 19
                    For mx = 0 To 19
                        If iSel(mx, my) = -1 Then
                            If mx < iMoveX1 Then iMoveX1 = mx
                            If iMoveX2 < mx Then iMoveX2 = mx
                            If my < iMoveY1 Then iMoveY1 = my
                            If iMoveY2 < my Then iMoveY2 = my
                        End If
                    Next
                Next

                ' The size is the bounding box of the selected cells. Selected cells at x 3 and 5
                ' give 3 columns, including the unselected column 4.
                iMoveSizeX = iMoveX2 - iMoveX1 + 1
                iMoveSizeY = iMoveY2 - iMoveY1 + 1

                ' This runs before any grid cell is cleared, so it sees the grid as it was before
                ' the lift.
                CtrlZ2Save()

                xx = 0
                For my = 0 To iMoveSizeY - 1
                    For mx = 0 To iMoveSizeX - 1
                        'プログレスバー表示
                        xx = xx + 1
                        If 100 < xx Then xx = 0
                        ToolStripProgressBar1.Value = xx

                        '選択されていない場合は選択
                        If iSel(iMoveX1 + mx, iMoveY1 + my) = -1 Then
                            iMoveType(mx, my) = iType(iMoveX1 + mx, iMoveY1 + my)
                            iMoveYes(mx, my) = iYes(iMoveX1 + mx, iMoveY1 + my)
                            iMoveNo(mx, my) = iNo(iMoveX1 + mx, iMoveY1 + my)
                            iMoveData1(mx, my) = iData1(iMoveX1 + mx, iMoveY1 + my)
                            iMoveData2(mx, my) = iData2(iMoveX1 + mx, iMoveY1 + my)
                            iMoveSel(mx, my) = iSel(iMoveX1 + mx, iMoveY1 + my)
                            iType(iMoveX1 + mx, iMoveY1 + my) = 0
                            iYes(iMoveX1 + mx, iMoveY1 + my) = 0
                            iNo(iMoveX1 + mx, iMoveY1 + my) = 0
                            iData1(iMoveX1 + mx, iMoveY1 + my) = 0
                            iData2(iMoveX1 + mx, iMoveY1 + my) = 0
                            iSel(iMoveX1 + mx, iMoveY1 + my) = 0
                        Else
                            iMoveType(mx, my) = 0
                            iMoveYes(mx, my) = 0
                            iMoveNo(mx, my) = 0
                            iMoveData1(mx, my) = 0
                            iMoveData2(mx, my) = 0
                            iMoveSel(mx, my) = False
                        End If
                        Dim BlockNoX As Integer
                        Dim BlockNoY As Integer
                        ' This is the pixel origin of the box-relative cell inside Picture3.
                        BlockNoX = (DefArrowSizeX + DefBlockSizeX) * mx
                        BlockNoY = (DefArrowSizeY + DefBlockSizeY) * my
                        ' For this body type, every non-empty cell is a plain square with no arrow
                        ' tabs.
                        If sBODY_TYPE = BODY_TYPE_RACERF Then
                            If iMoveType(mx, my) <> 0 Then
                                Dim myPoints As Point() = New Point(3) {New Point(DefArrowSizeX + 0 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + 0 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY)}
                                objPath.AddPolygon(myPoints)
                            End If
                        Else
                            ' Otherwise, the shape depends on the type. Type 0 adds nothing. Type
                            ' 4 is an octagon with corners cut by 8 pixels. The first list adds
                            ' one tab for the Yes direction, and the second list adds tabs for
                            ' both the Yes and No directions.
                            Select Case iMoveType(mx, my)
                                Case 0
                                Case 4
                                    Dim myPoints As Point() = New Point(7) {New Point(DefArrowSizeX + 8 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX - 8 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + 8 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + DefBlockSizeY - 8 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX - 8 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + 8 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + 0 + BlockNoX, DefArrowSizeY + DefBlockSizeY - 8 + BlockNoY), New Point(DefArrowSizeX + 0 + BlockNoX, DefArrowSizeY + 8 + BlockNoY)}
                                    objPath.AddPolygon(myPoints)
                                Case 1, 2, 3, 6, 7, 9, 10, 13, 14
                                    Dim myPoints As Point() = New Point(7) {New Point(DefArrowSizeX + 8 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX - 8 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + 8 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + DefBlockSizeY - 8 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX - 8 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + 8 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + 0 + BlockNoX, DefArrowSizeY + DefBlockSizeY - 8 + BlockNoY), New Point(DefArrowSizeX + 0 + BlockNoX, DefArrowSizeY + 8 + BlockNoY)}
                                    objPath.AddPolygon(myPoints)
                                    ' Tab placement by direction: 0 sits right of the block, 1
                                    ' below it, 2 to its left and 3 above it. Each tab is one
                                    ' arrow size square, offset half a block along that side.
                                    Select Case iMoveYes(mx, my)
                                        Case 0
                                            dxy = New Rectangle(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefBlockSizeY / 2 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
                                        Case 1
                                            dxy = New Rectangle(DefArrowSizeX + DefBlockSizeX / 2 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY, DefArrowSizeX, DefArrowSizeY)
                                        Case 2
                                            dxy = New Rectangle(0 + BlockNoX, DefArrowSizeY + DefBlockSizeY / 2 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
                                        Case 3
                                            dxy = New Rectangle(DefBlockSizeX / 2 + BlockNoX, 0 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
                                    End Select
                                    objPath.AddRectangle(dxy)
                                Case 5, 8, 11, 12, 15
                                    Dim myPoints As Point() = New Point(7) {New Point(DefArrowSizeX + 8 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX - 8 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + 8 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + DefBlockSizeY - 8 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX - 8 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + 8 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + 0 + BlockNoX, DefArrowSizeY + DefBlockSizeY - 8 + BlockNoY), New Point(DefArrowSizeX + 0 + BlockNoX, DefArrowSizeY + 8 + BlockNoY)}
                                    objPath.AddPolygon(myPoints)
                                    Select Case iMoveYes(mx, my)
                                        Case 0
                                            dxy = New Rectangle(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefBlockSizeY / 2 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
                                        Case 1
                                            dxy = New Rectangle(DefArrowSizeX + DefBlockSizeX / 2 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY, DefArrowSizeX, DefArrowSizeY)
                                        Case 2
                                            dxy = New Rectangle(0 + BlockNoX, DefArrowSizeY + DefBlockSizeY / 2 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
                                        Case 3
                                            dxy = New Rectangle(DefBlockSizeX / 2 + BlockNoX, 0 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
                                    End Select
                                    objPath.AddRectangle(dxy)
                                    Select Case iMoveNo(mx, my)
                                        Case 0
                                            dxy = New Rectangle(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefBlockSizeY / 2 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
                                        Case 1
                                            dxy = New Rectangle(DefArrowSizeX + DefBlockSizeX / 2 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY, DefArrowSizeX, DefArrowSizeY)
                                        Case 2
                                            dxy = New Rectangle(0 + BlockNoX, DefArrowSizeY + DefBlockSizeY / 2 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
                                        Case 3
                                            dxy = New Rectangle(DefBlockSizeX / 2 + BlockNoX, 0 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
                                    End Select
                                    objPath.AddRectangle(dxy)
                            End Select
                        End If
                        ' The region is rebuilt from the growing path on every cell. Outside the
                        ' union of the shapes, Picture3 is neither painted nor hit-tested.
                        Picture3.Region = New System.Drawing.Region(objPath)
                    Next
                Next
                ToolStripProgressBar1.Value = 0

                ' One extra arrow width and height leave room for tabs on the right and bottom
                ' edges of the last cells.
                Picture3.Width = (DefArrowSizeX + DefBlockSizeX) * iMoveSizeX + DefArrowSizeX
                Picture3.Height = (DefArrowSizeY + DefBlockSizeY) * iMoveSizeY + DefArrowSizeY

                ' The pointer is converted into Picture2's parent coordinates and then moved back
                ' by the centre offset of the first cell and by whole pitches, so that the pressed
                ' cell's centre sits under the pointer. For example, a press two columns right of
                ' the box edge shifts Picture3 two pitches left. Top also drops 25 pixels.
                Picture3.Left = Picture2.Left + Picture1.Left + e.X - (DefArrowSizeX + DefBlockSizeX / 2) - (DefArrowSizeX + DefBlockSizeX) * (iDownX - iMoveX1)
                Picture3.Top = Picture2.Top + Picture1.Top + e.Y - (DefArrowSizeY + DefBlockSizeY / 2) - (DefArrowSizeY + DefBlockSizeY) * (iDownY - iMoveY1) - 25
                Picture3.Enabled = True
                Picture3.Visible = True
                ' Switching to the drop state means that the lift happens once, and later moves
                ' only reposition Picture3.
                iMouseState = DefMousePictureDrop
                Refresh()
            Case DefMousePictureDrop
                ' This uses the same placement formula as the lift, so Picture3 does not jump on
                ' the first drop-state move.
                Picture3.Left = Picture2.Left + Picture1.Left + e.X - (DefArrowSizeX + DefBlockSizeX / 2) - (DefArrowSizeX + DefBlockSizeX) * (iDownX - iMoveX1)
                Picture3.Top = Picture2.Top + Picture1.Top + e.Y - (DefArrowSizeY + DefBlockSizeY / 2) - (DefArrowSizeY + DefBlockSizeY) * (iDownY - iMoveY1) - 25
                ' The auto-scroll here matches the idle branch, so the view follows a dragged
                ' block past the edges.
                xx = 20
                If e.X + Picture1.Left < Picture2.Left Then
                    If HScroll1.Value - xx <= 0 Then
                        HScroll1.Value = 0
                    Else
                        HScroll1.Value = HScroll1.Value - xx
                    End If
                    Picture1.Left = (-(Picture1.Width - Picture2.Width)) * HScroll1.Value / 1000
                End If
                If Picture2.Left + Picture2.Width < e.X + Picture1.Left Then
                    If HScroll1.Maximum - HScroll1.LargeChange + 1 <= HScroll1.Value + xx Then
                        HScroll1.Value = HScroll1.Maximum - HScroll1.LargeChange + 1
                    Else
                        HScroll1.Value = HScroll1.Value + xx
                    End If
                    Picture1.Left = (-(Picture1.Width - Picture2.Width)) * HScroll1.Value / 1000
                End If
                If e.Y + Picture1.Top < 0 Then
                    If VScroll1.Value - xx <= 0 Then
                        VScroll1.Value = 0
                    Else
                        VScroll1.Value = VScroll1.Value - xx
                    End If
                    Picture1.Top = (-(Picture1.Height - Picture2.Height)) * VScroll1.Value / 1000
                End If
                If Picture2.Height < e.Y + Picture1.Top Then
                    If VScroll1.Maximum - VScroll1.LargeChange + 1 <= VScroll1.Value + xx Then
                        VScroll1.Value = VScroll1.Maximum - VScroll1.LargeChange + 1
                    Else
                        VScroll1.Value = VScroll1.Value + xx
                    End If
                    Picture1.Top = (-(Picture1.Height - Picture2.Height)) * VScroll1.Value / 1000
                End If
                Refresh()
        End Select
    End Sub

    ''' <summary>
    ''' Redraws the whole grid, the rubber band and, while the right button is held, a red trail.
    ''' </summary>
    Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        Dim my As Integer
        Dim mx As Integer

        TitleShow()
        For my = 0 To 19
            For mx = 0 To 19
                ' Every cell goes through block_change, with a non-zero iSel passed as the
                ' selected flag.
                block_change(e.Graphics, mx, my, iType(mx, my), iYes(mx, my), iNo(mx, my), iData1(mx, my), iData2(mx, my), iSel(mx, my) <> 0)
            Next
        Next

        Dim iRectDownX_Tmp As Integer
        Dim iRectUpX_Tmp As Integer
        Dim iRectDownY_Tmp As Integer
        Dim iRectUpY_Tmp As Integer
        ' Sorting the corners keeps the width and height non-negative whichever way the band was
        ' dragged. With no band (all -1), this gives a zero-size rectangle at (-1,-1).
        If iRectDownX < iRectUpX Then
            iRectDownX_Tmp = iRectDownX
            iRectUpX_Tmp = iRectUpX
        Else
            iRectDownX_Tmp = iRectUpX
            iRectUpX_Tmp = iRectDownX
        End If
        If iRectDownY < iRectUpY Then
            iRectDownY_Tmp = iRectDownY
            iRectUpY_Tmp = iRectUpY
        Else
            iRectDownY_Tmp = iRectUpY
            iRectUpY_Tmp = iRectDownY
        End If
        e.Graphics.DrawRectangle(Pens.Black, iRectDownX_Tmp, iRectDownY_Tmp, iRectUpX_Tmp - iRectDownX_Tmp, iRectUpY_Tmp - iRectDownY_Tmp)

        If (Control.MouseButtons And MouseButtons.Right) = MouseButtons.Right Then
            ' fMouseButtonsRight makes this push happen once per press. Its shift covers only
            ' slots 0..11, unlike the 20-slot shift in Picture1_MouseMove.
            If fMouseButtonsRight = False Then
                fMouseButtonsRight = True
                For mx = 10 To 0 Step -1
                    iOldX_R_Before(mx + 1) = iOldX_R_Before(mx)
                    iOldY_R_Before(mx + 1) = iOldY_R_Before(mx)
                Next
                iOldX_R_Before(0) = iOldX
                iOldY_R_Before(0) = iOldY
            End If

            Dim objPen As Pen
            objPen = New Pen(Color.Red, 3)
            ' The segment from the pointer to the newest point is always drawn, and older segments
            ' appear the longer the press lasts. At 1.2 s, four segments reach back to slot 3.
            ' After 2 s, odd slots are skipped, up to slot 11 after 2.5 s.
            e.Graphics.DrawLine(objPen, iOldX, iOldY, iOldX_R_Before(0), iOldY_R_Before(0))
            If GetTickCount() - MouseButtonsRight > 500 Then
                e.Graphics.DrawLine(objPen, iOldX_R_Before(0), iOldY_R_Before(0), iOldX_R_Before(1), iOldY_R_Before(1))
            End If
            If GetTickCount() - MouseButtonsRight > 1000 Then
                e.Graphics.DrawLine(objPen, iOldX_R_Before(1), iOldY_R_Before(1), iOldX_R_Before(2), iOldY_R_Before(2))
                e.Graphics.DrawLine(objPen, iOldX_R_Before(2), iOldY_R_Before(2), iOldX_R_Before(3), iOldY_R_Before(3))
            End If
            If GetTickCount() - MouseButtonsRight > 2000 Then
                e.Graphics.DrawLine(objPen, iOldX_R_Before(3), iOldY_R_Before(3), iOldX_R_Before(5), iOldY_R_Before(5))
                e.Graphics.DrawLine(objPen, iOldX_R_Before(5), iOldY_R_Before(5), iOldX_R_Before(7), iOldY_R_Before(7))
            End If
            If GetTickCount() - MouseButtonsRight > 2500 Then
                e.Graphics.DrawLine(objPen, iOldX_R_Before(7), iOldY_R_Before(7), iOldX_R_Before(9), iOldY_R_Before(9))
                e.Graphics.DrawLine(objPen, iOldX_R_Before(9), iOldY_R_Before(9), iOldX_R_Before(11), iOldY_R_Before(11))
            End If
            objPen.Dispose()
        Else
            ' While the button is released, MouseButtonsRight follows the clock, so elapsed time
            ' is counted from the moment of the press.
            MouseButtonsRight = GetTickCount()
            fMouseButtonsRight = False
        End If
    End Sub

    Private Sub Picture2_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles Picture2.Invalidated
        ' Mono's Refresh invalidates only the form's own children, so the grid inside Picture2 is
        ' invalidated here to be redrawn with it.
        Picture1.Invalidate()
    End Sub

    Private Sub VScroll1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
        ' This uses the same 0..1000 to offset mapping as auto-scroll, taking the value the
        ' scrollbar is moving to.
        Picture1.Top = (-(Picture1.Height - Picture2.Height)) * e.NewValue / 1000
    End Sub

    Private Sub HScroll1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScroll1.Scroll
        Picture1.Left = (-(Picture1.Width - Picture2.Width)) * e.NewValue / 1000
    End Sub

    Sub mnu_new_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_new.Click
        ' With unsaved edits (iEditState 1), Yes saves and aborts if the save failed or was
        ' cancelled, No discards and continues, and Cancel aborts.
        If iEditState = 1 Then
            Dim cdr As Integer
            cdr = MsgBox(My.Resources.String3.ToString, MsgBoxStyle.YesNoCancel)
            If cdr = vbYes Then
                mnu_save_Click(sender, e)
                If iEditState = 1 Then Exit Sub
            ElseIf cdr = vbCancel Then
                Exit Sub
            End If
        End If
        '初期化処理
        block_init()

        'タイトルの変更
        TitleShow()
        ' Repaints so the cleared grid shows at once.
        Refresh()
    End Sub

    Sub mnu_open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_open.Click
        ' This uses the same unsaved-changes prompt and the same abort rules as mnu_new_Click.
        If iEditState = 1 Then
            Dim cdr As Integer
            cdr = MsgBox(My.Resources.String3.ToString, MsgBoxStyle.YesNoCancel)
            If cdr = vbYes Then
                mnu_save_Click(sender, e)
                If iEditState = 1 Then Exit Sub
            ElseIf cdr = vbCancel Then
                Exit Sub
            End If
        End If
        ' From here on, any runtime error, including one inside block_open after block_init has
        ' already cleared the grid, leaves the handler silently through err_open.
        On Error GoTo err_open

        ' Clearing the file name stops the dialog from proposing the previously opened file.
        CommonDialog1Open.FileName = ""
        CommonDialog1Open.Filter = "block file (*.blo)|*.blo"

        'ダイアログボックスを表示する
        If CommonDialog1Open.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
        Else
            Exit Sub
        End If
        ' Both dialogs will start in the folder of the chosen file next time.
        CommonDialog1Open.InitialDirectory = IO.Path.GetDirectoryName(CommonDialog1Open.FileName)
        CommonDialog1Save.InitialDirectory = IO.Path.GetDirectoryName(CommonDialog1Open.FileName)

        '初期化処理
        block_init()

        '開く
        sFilename = CommonDialog1Open.FileName
        ' sFilename is assigned before block_open runs, and block_init runs before both, so
        ' loading starts from a reset grid.
        block_open()

        'タイトルの変更
        TitleShow()
        Refresh()

        Exit Sub

' The error exit shows no message and skips TitleShow and Refresh.
err_open:
        Exit Sub
    End Sub

    ''' <summary>
    ''' A cancelled dialog returns with iEditState unchanged, which is how the new and open handlers
    ''' detect an aborted save. A block_save result of 1 is raised as an exception so that every
    ''' failure reaches the same message, which skips the iEditState reset and TitleShow.
    ''' </summary>
    Sub mnu_save_as_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_save_as.Click
        Try
            CommonDialog1Save.Filter = "block file (*.blo)|*.blo"

            'ダイアログボックスを表示する
            If CommonDialog1Save.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Else
                Exit Sub
            End If
            CommonDialog1Open.InitialDirectory = IO.Path.GetDirectoryName(CommonDialog1Save.FileName)
            CommonDialog1Save.InitialDirectory = IO.Path.GetDirectoryName(CommonDialog1Save.FileName)

            '名前を付けて保存
            sFilename = CommonDialog1Save.FileName
            ' block_save returning 1 means failure here; any other value counts as saved.
            If block_save(sFilename) = 1 Then Throw New IO.IOException(sFilename)
            iEditState = 0
        Catch
            MessageBox.Show("ブロックを保存できませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End Try
        TitleShow()
    End Sub

    Sub mnu_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_save.Click
        ' With no current file name, saving falls through to Save As. On every failure path,
        ' iEditState stays 1.
        If sFilename = "" Then
            mnu_save_as_Click(sender, e)
            Exit Sub
        End If
        If block_save(sFilename) = 1 Then
            MessageBox.Show("ブロックを保存できませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If
        iEditState = 0
    End Sub

    Sub mnu_end_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_end.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Waits until iCommDataRecv is no longer 1, pumping messages, and closes the serial port
    ''' before showing the option dialog. iMiconWrite is 1 for the dialog's duration.
    ''' </summary>
    Sub mnu_option_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_option.Click
        While iCommDataRecv = 1
            Application.DoEvents()
        End While

        iMiconWrite = 1
        If SerialPort1.IsOpen = True Then
            SerialPort1.Close()
        End If
        opt.ShowDialog()

        ' The settings are copied back into the controls. sBODY_TYPE must hold an integer that is
        ' a valid ComboBoxType index, and any sSENSOR_NOT other than "0" selects Black.
        ComboBoxType.SelectedIndex = Integer.Parse(sBODY_TYPE)
        If sSENSOR_NOT = "0" Then
            RadioButton_White.Checked = True
        Else
            RadioButton_Black.Checked = True
        End If
        ' Empty PWM settings default to "30" before CInt, which would otherwise fail on an empty
        ' string.
        If sRUN_PWM_R = "" Then
            sRUN_PWM_R = "30"
        End If
        If sRUN_PWM_L = "" Then
            sRUN_PWM_L = "30"
        End If
        NumericUpDown_RUN_PWM_R.Text = CInt(sRUN_PWM_R)
        NumericUpDown_RUN_PWM_L.Text = CInt(sRUN_PWM_L)
        ' This is reached only after the controls have been updated.
        iMiconWrite = 0
    End Sub
End Class
