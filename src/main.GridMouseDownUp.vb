' Turns mouse presses and releases on the 20 by 20 block grid in Picture1 into selection changes
' or the drop of a buffered group of cells. MouseDown records the pressed cell and, when idle,
' either starts a drag on an already selected cell or starts a rubber-band rectangle. MouseUp then
' finishes whichever action iMouseState names. Selection lives in iSel as -1 for selected and 0
' for not, and cell contents live in the parallel iType, iYes, iNo, iData1 and iData2 arrays,
' which a drop fills from the matching iMove buffers. Any release of a button other than the left
' one cancels.
Partial Public Class main
    Inherits System.Windows.Forms.Form

    Private Sub Picture1_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim i, j As Integer
        ' Taken from iX and iY before the state check, so MouseUp compares against this cell even
        ' when the press started no action.
        iDownX = iX
        iDownY = iY
        If iMouseState = DefMouseNone Then
            ' True only when the pointer lies strictly inside the pressed cell's block, not on its
            ' edge or in the arrow gap between blocks; cell i starts at DefArrowSizeX +
            ' (DefBlockSizeX + DefArrowSizeX) * i and is DefBlockSizeX wide, so with arrow 10 and
            ' block 30, cell 2 spans 90 to 120.
            If DefArrowSizeX + (DefBlockSizeX + DefArrowSizeX) * iDownX < e.X And e.X < DefArrowSizeX + (DefBlockSizeX + DefArrowSizeX) * iDownX + DefBlockSizeX And DefArrowSizeY + (DefBlockSizeY + DefArrowSizeY) * iDownY < e.Y And e.Y < DefArrowSizeY + (DefBlockSizeY + DefArrowSizeY) * iDownY + DefBlockSizeY Then
                ' Pressing a selected cell starts a drag; pressing an unselected one starts a
                ' rectangle from this point instead.
                If iSel(iDownX, iDownY) = -1 Then
                    iMouseState = DefMousePictureDrag
                Else
                    ' Both corners start at the press point, so a rectangle that never grows still
                    ' selects the pressed cell at release.
                    iRectDownX = e.X
                    iRectDownY = e.Y
                    iRectUpX = e.X
                    iRectUpY = e.Y
                    ' Only Ctrl alone keeps the existing selection so the rectangle adds to it; no
                    ' modifier, or Ctrl with another key, clears all 400 cells first.
                    If Control.ModifierKeys = Keys.Control Then
                    Else
                        For j = 0 To 19
                            For i = 0 To 19
                                iSel(i, j) = 0
                            Next
                        Next
                    End If
                End If
            End If
        End If
        Refresh()
    End Sub

    Private Sub Picture1_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        Dim i, j, k, l As Integer
        Dim m, n, iChk2, iChk1 As Integer
        ' The rectangle corners go back to the -1 sentinel and a pending drop is abandoned.
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            iRectDownX = -1
            iRectDownY = -1
            iRectUpX = -1
            iRectUpY = -1
            ' Writes the whole buffer, empty cells included, back at its origin iMoveX1, iMoveY1
            ' before Picture3 is hidden.
            If iMouseState = DefMousePictureDrop Then
                For j = 0 To iMoveSizeY - 1
                    For i = 0 To iMoveSizeX - 1
                        iType(iMoveX1 + i, iMoveY1 + j) = iMoveType(i, j)
                        iYes(iMoveX1 + i, iMoveY1 + j) = iMoveYes(i, j)
                        iNo(iMoveX1 + i, iMoveY1 + j) = iMoveNo(i, j)
                        iData1(iMoveX1 + i, iMoveY1 + j) = iMoveData1(i, j)
                        iData2(iMoveX1 + i, iMoveY1 + j) = iMoveData2(i, j)
                        iSel(iMoveX1 + i, iMoveY1 + j) = iMoveSel(i, j)
                    Next
                Next
            End If
            Picture3.Enabled = 0
            Picture3.Visible = 0
            iMouseState = DefMouseNone
            Refresh()
            Exit Sub
        End If
        iUpX = iX
        iUpY = iY
        Select Case iMouseState
            Case DefMouseNone
                ' Orders the corners so k to m and l to n run low to high whichever way the
                ' rectangle was dragged.
                If iRectDownX < iRectUpX Then
                    k = iRectDownX
                    m = iRectUpX
                Else
                    k = iRectUpX
                    m = iRectDownX
                End If
                If iRectDownY < iRectUpY Then
                    l = iRectDownY
                    n = iRectUpY
                Else
                    l = iRectUpY
                    n = iRectDownY
                End If
                For j = 0 To 19
                    For i = 0 To 19
                        ' A cell is selected when its block overlaps the rectangle; the strict
                        ' comparisons mean touching a block edge does not count. Cells are only
                        ' added here, never deselected.
                        If k < DefArrowSizeX + (DefBlockSizeX + DefArrowSizeX) * i + DefBlockSizeX And DefArrowSizeX + (DefBlockSizeX + DefArrowSizeX) * i < m And l < DefArrowSizeY + (DefBlockSizeY + DefArrowSizeY) * j + DefBlockSizeY And DefArrowSizeY + (DefBlockSizeY + DefArrowSizeY) * j < n Then
                            iSel(i, j) = -1
                        End If
                    Next
                Next
                ' Evaluates as (ModifierKeys = Keys.Control) = 0, so it holds when Ctrl alone is
                ' not held; then a press and release in the same cell, judged by cell indices
                ' only, replaces the whole selection with that one cell.
                If Control.ModifierKeys = Keys.Control = 0 And iDownX = iUpX And iDownY = iUpY Then
                    For j = 0 To 19
                        For i = 0 To 19
                            iSel(i, j) = 0
                        Next
                    Next
                    iSel(iDownX, iDownY) = -1
                End If
                iRectDownX = -1
                iRectDownY = -1
                iRectUpX = -1
                iRectUpY = -1
                Refresh()
            ' Reached when a press on a selected cell ends without the state becoming a drop. With
            ' Ctrl the cell toggles, since Not maps -1 to 0 and 0 to -1.
            Case DefMousePictureDrag
                If Control.ModifierKeys = Keys.Control Then
                    iSel(iDownX, iDownY) = Not iSel(iDownX, iDownY)
                Else
                    ' k keeps the cell's state from before the clear; the cell is selected again
                    ' only if it was not selected then.
                    k = iSel(iDownX, iDownY)
                    For j = 0 To 19
                        For i = 0 To 19
                            iSel(i, j) = 0
                        Next
                    Next
                    If k <> -1 Then
                        iSel(iDownX, iDownY) = -1
                    Else
                    End If
                End If
                iMouseState = DefMouseNone
                Refresh()
            Case DefMousePictureDrop
                iChk1 = 0
                iChk2 = 0
                ' Each target is the buffer cell shifted by the cursor's cell movement. E.g. press
                ' at (5,5), release at (7,5), origin (4,4): buffer (0,0) lands on (6,4). iChk2 flags
                ' any buffer cell off the grid, even an empty one. iChk1 flags a non-empty cell
                ' landing on a non-empty one.
                For j = 0 To iMoveSizeY - 1
                    For i = 0 To iMoveSizeX - 1
                        If 0 <= iUpX + (iMoveX1 - iDownX) + i And iUpX + (iMoveX1 - iDownX) + i < 20 And 0 <= iUpY + (iMoveY1 - iDownY) + j And iUpY + (iMoveY1 - iDownY) + j < 20 Then
                            If iType(iUpX + (iMoveX1 - iDownX) + i, iUpY + (iMoveY1 - iDownY) + j) <> 0 And iMoveType(i, j) <> 0 Then
                                iChk1 = -1
                            End If
                        Else
                            iChk2 = -1
                        End If
                    Next
                Next
                ' m starts as Yes so that with nothing flagged no prompt appears; the overlap
                ' prompt is asked only after a Yes to the off-grid one.
                m = MsgBoxResult.Yes
                If m = MsgBoxResult.Yes And iChk2 = -1 Then
                    m = MsgBox(My.Resources.String1.ToString, MsgBoxStyle.YesNo)
                End If
                If m = MsgBoxResult.Yes And iChk1 = -1 Then
                    m = MsgBox(My.Resources.String2.ToString, MsgBoxStyle.YesNo)
                End If
                ' A No to either prompt cancels the move in the same way as a non-left release.
                If m = MsgBoxResult.No Then
                    For j = 0 To iMoveSizeY - 1
                        For i = 0 To iMoveSizeX - 1
                            iType(iMoveX1 + i, iMoveY1 + j) = iMoveType(i, j)
                            iYes(iMoveX1 + i, iMoveY1 + j) = iMoveYes(i, j)
                            iNo(iMoveX1 + i, iMoveY1 + j) = iMoveNo(i, j)
                            iData1(iMoveX1 + i, iMoveY1 + j) = iMoveData1(i, j)
                            iData2(iMoveX1 + i, iMoveY1 + j) = iMoveData2(i, j)
                            iSel(iMoveX1 + i, iMoveY1 + j) = iMoveSel(i, j)
                        Next
                    Next
                    Picture3.Enabled = 0
                    Picture3.Visible = 0
                    iMouseState = DefMouseNone
                    Refresh()
                    Exit Sub
                End If
                ' Called once, before the drop writes any grid cell.
                CtrlZ2toCtrlZ()
                For j = 0 To iMoveSizeY - 1
                    For i = 0 To iMoveSizeX - 1
                        ' Empty buffer cells are skipped and leave their target untouched, and
                        ' off-grid cells are discarded, which is what the off-grid prompt warned
                        ' of.
                        If iMoveType(i, j) <> 0 Then
                            If 0 <= iUpX + (iMoveX1 - iDownX) + i And iUpX + (iMoveX1 - iDownX) + i < 20 And 0 <= iUpY + (iMoveY1 - iDownY) + j And iUpY + (iMoveY1 - iDownY) + j < 20 Then
                                iType(iUpX + (iMoveX1 - iDownX) + i, iUpY + (iMoveY1 - iDownY) + j) = iMoveType(i, j)
                                iYes(iUpX + (iMoveX1 - iDownX) + i, iUpY + (iMoveY1 - iDownY) + j) = iMoveYes(i, j)
                                iNo(iUpX + (iMoveX1 - iDownX) + i, iUpY + (iMoveY1 - iDownY) + j) = iMoveNo(i, j)
                                iData1(iUpX + (iMoveX1 - iDownX) + i, iUpY + (iMoveY1 - iDownY) + j) = iMoveData1(i, j)
                                iData2(iUpX + (iMoveX1 - iDownX) + i, iUpY + (iMoveY1 - iDownY) + j) = iMoveData2(i, j)
                                iSel(iUpX + (iMoveX1 - iDownX) + i, iUpY + (iMoveY1 - iDownY) + j) = iMoveSel(i, j)
                            End If
                        End If
                    Next
                Next
                ' Marks the grid as edited; the cancel paths leave iEditState unchanged.
                iEditState = 1
                Picture3.Enabled = 0
                Picture3.Visible = 0
                iMouseState = DefMouseNone
                Refresh()
        End Select
    End Sub
End Class
