' Draws one program block onto a Graphics surface, either at the grid cell given by x and y or,
' when both are -1, by itself at a fixed offset of 3,3. Drawing is layered, so each later image
' covers the earlier ones: a white background for sBODY_TYPE RACERF only, connection lines fed by
' the neighbouring cells in the shared iType, iYes and iNo grids, this block's own exit arrows or
' lines, the bBlock image, a detail layer chosen by typ, and finally bSelect when sel is True.
' sBODY_TYPE picks the image sets, fonts and text offsets throughout. yes and no are exit
' directions 0 to 3, and data1 and data2 carry per-type values, several of them packed bit fields.
Option Strict Off
Option Explicit On
Partial Public Class main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' x and y are grid column and row, or both -1 for the lone drawing. typ picks the bBlock image
    ''' and the detail branch, and yes and no index arrow and line images, so they are expected to
    ''' be 0 to 3 wherever they are used. The grids iType, iYes and iNo are only read at the four
    ''' neighbours of x,y, and only for RACERF. The method returns nothing; its whole effect is what
    ''' it draws on g.
    ''' </summary>
    Sub block_change(ByVal g As System.Drawing.Graphics, ByVal x As Integer, ByVal y As Integer, ByVal typ As Integer, ByVal yes As Integer, ByVal no As Integer, ByVal data1 As Integer, ByVal data2 As Integer, ByVal sel As Boolean)
        Dim loop_t As Object
        Dim m As Integer
        Dim work As String = ""
        Dim Font As Font
        ' work_x and work_y are the top-left point for the next DrawString. Images in the lone
        ' case sit at 3,3 rather than at a cell origin, so most fixed text positions in that case
        ' are the in-cell offsets plus 3. For example, the start letter uses 25,18 alone and
        ' origin plus 22,15 in a cell.
        Dim work_x As Integer, work_y As Integer
        ' One StringFormat serves every DrawString in the call. Each text branch assigns
        ' FormatFlags itself before drawing, NoWrap in the RACERF letter branches and 0 elsewhere,
        ' so no branch relies on a flag left by another.
        Dim sf As System.Drawing.StringFormat = System.Drawing.StringFormat.GenericTypographic

        ' Only RACERF paints a background before anything else. The other body types are listed
        ' with an empty body, so for them the block lands straight on whatever g already holds.
        Select Case sBODY_TYPE
            Case BODY_TYPE_MINI, BODY_TYPE_MC, BODY_TYPE_OMNI, BODY_TYPE_RACER, BODY_TYPE_RACERA
            Case BODY_TYPE_RACERF
                ' The -1,-1 pair is tested in full. A call with only one coordinate at -1 takes
                ' the grid path and computes a position from the negative index.
                If (x = -1 And y = -1) Then
                    g.DrawImage(bWhite, 3, 3)
                Else
                    ' Cell origin, used all through the method: each column is one block plus one
                    ' arrow gutter wide, and the first gutter lies before column 0. For x = 2 the
                    ' left edge is DefArrowSizeX + 2 * (DefBlockSizeX + DefArrowSizeX), and y
                    ' works the same way with the Y sizes.
                    g.DrawImage(bWhite, DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                End If
        End Select
        ' Records which sides of this cell receive a connection from a neighbour. Bit 8 is left, 4
        ' right, 2 above and 1 below. The type 2 branch further down counts these bits to decide
        ' whether to draw flow arrows.
        Dim lineline As Integer = 0

        ' The neighbour scan runs only for RACERF and only for a real grid cell. The lone -1,-1
        ' drawing has no neighbours, and the other body types show connections with arrow images
        ' instead of lines.
        If sBODY_TYPE = BODY_TYPE_RACERF And x <> -1 And y <> -1 Then
            ' Each neighbour read is guarded: x - 1 only when x > 0, and x + 1 only when x < 20.
            ' For x and y from 0 to 20 the grid reads therefore stay within indices 0 to 20.
            If x > 0 Then
                ' A neighbour on the left whose yes exit is 0 points right, into this cell. It
                ' must not be type 0 or 4, which draw no exit lines of their own. The matching
                ' line piece bLine(2) is drawn in this cell, so the connection reaches the block.
                If iType(x - 1, y) <> 0 And iType(x - 1, y) <> 4 And iYes(x - 1, y) = 0 Then
                    g.DrawImage(bLine(2), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                    lineline = lineline Or 8
                End If
            End If
            If x < 20 Then
                ' A neighbour on the right whose yes exit is 2 points left, into this cell.
                ' bLine(0) is drawn and bit 4 is set. Types 0 and 4 are skipped as on the left
                ' side.
                If iType(x + 1, y) <> 0 And iType(x + 1, y) <> 4 And iYes(x + 1, y) = 2 Then
                    g.DrawImage(bLine(0), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                    lineline = lineline Or 4
                End If
            End If
            If y > 0 Then
                ' A neighbour above whose yes exit is 1 points down, into this cell, so bLine(3)
                ' is drawn and bit 2 is set.
                If iType(x, y - 1) <> 0 And iType(x, y - 1) <> 4 And iYes(x, y - 1) = 1 Then
                    g.DrawImage(bLine(3), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                    lineline = lineline Or 2
                End If
            End If
            If y < 20 Then
                ' A neighbour below whose yes exit is 3 points up, into this cell, so bLine(1) is
                ' drawn and bit 1 is set.
                If iType(x, y + 1) <> 0 And iType(x, y + 1) <> 4 And iYes(x, y + 1) = 3 Then
                    g.DrawImage(bLine(1), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                    lineline = lineline Or 1
                End If
            End If
            ' Second pass: neighbours of type 5, 8, 11, 12 or 15 that
            ' lead here through their iNo direction. The same bit is set with Or, so a side
            ' reached by both passes is counted once.
            If x > 0 Then
                ' These five types are exactly the ones that draw both a yes and a no exit further
                ' down, so only they can reach this cell through iNo. The direction values match
                ' the first pass: 0 from the left, 2 from the right, 1 from above and 3 from
                ' below.
                If (iType(x - 1, y) = 5 Or iType(x - 1, y) = 8 Or iType(x - 1, y) = 11 Or iType(x - 1, y) = 12 Or iType(x - 1, y) = 15) And iNo(x - 1, y) = 0 Then
                    g.DrawImage(bLine(2), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                    lineline = lineline Or 8
                End If
            End If
            If x < 20 Then
                If (iType(x + 1, y) = 5 Or iType(x + 1, y) = 8 Or iType(x + 1, y) = 11 Or iType(x + 1, y) = 12 Or iType(x + 1, y) = 15) And iNo(x + 1, y) = 2 Then
                    g.DrawImage(bLine(0), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                    lineline = lineline Or 4
                End If
            End If
            If y > 0 Then
                If (iType(x, y - 1) = 5 Or iType(x, y - 1) = 8 Or iType(x, y - 1) = 11 Or iType(x, y - 1) = 12 Or iType(x, y - 1) = 15) And iNo(x, y - 1) = 1 Then
                    g.DrawImage(bLine(3), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                    lineline = lineline Or 2
                End If
            End If
            If y < 20 Then
                If (iType(x, y + 1) = 5 Or iType(x, y + 1) = 8 Or iType(x, y + 1) = 11 Or iType(x, y + 1) = 12 Or iType(x, y + 1) = 15) And iNo(x, y + 1) = 3 Then
                    g.DrawImage(bLine(1), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                    lineline = lineline Or 1
                End If
            End If
        End If
        'ブロックの線
        Select Case sBODY_TYPE
            ' Body types other than RACERF show exits as arrow images in the gutters around the
            ' block. The image comes from bArrowNorm, bArrowYes or bArrowNo, indexed by the
            ' direction itself.
            Case BODY_TYPE_MINI, BODY_TYPE_MC, BODY_TYPE_OMNI, BODY_TYPE_RACER, BODY_TYPE_RACERA
                Select Case typ
                    ' Types 0 and 4 draw no exit arrow at all. Type 4 is also ignored by the
                    ' RACERF neighbour scan above.
                    Case 0, 4
                    ' Single-exit types draw only the yes direction with the plain arrow set, and
                    ' the no argument is ignored for them.
                    Case 1, 2, 3, 6, 7, 9, 10, 13, 14
                        '矢印（普通）
                        Select Case yes
                            ' Placement follows the direction. 0 is the gutter just past the
                            ' block's right edge, 1 the gutter below, 2 the cell's own left gutter
                            ' and 3 the gutter above. The other coordinate is set halfway along
                            ' the block, and CInt rounds that half size when the block size is
                            ' odd.
                            Case 0
                                g.DrawImage(bArrowNorm(yes), DefArrowSizeX + DefBlockSizeX + x * (DefBlockSizeX + DefArrowSizeX), CInt(DefBlockSizeY / 2 + y * (DefBlockSizeY + DefArrowSizeY)))
                            Case 1
                                g.DrawImage(bArrowNorm(yes), CInt(DefArrowSizeX + DefBlockSizeX / 2 + x * (DefBlockSizeX + DefArrowSizeX)), DefArrowSizeY + DefBlockSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                            Case 2
                                g.DrawImage(bArrowNorm(yes), x * (DefBlockSizeX + DefArrowSizeX), CInt(DefArrowSizeY + DefBlockSizeY / 2 + y * (DefBlockSizeY + DefArrowSizeY)))
                            Case 3
                                g.DrawImage(bArrowNorm(yes), CInt(DefBlockSizeX / 2 + x * (DefBlockSizeX + DefArrowSizeX)), y * (DefBlockSizeY + DefArrowSizeY))
                        End Select
                    ' Two-exit types draw a yes arrow and a no arrow from separate image sets,
                    ' each placed by the same direction rules as above. If yes and no are equal,
                    ' both arrows land in the same gutter and the no arrow is drawn over the yes
                    ' arrow.
                    Case 5, 8, 11, 12, 15
                        '矢印（yes）
                        Select Case yes
                            Case 0
                                g.DrawImage(bArrowYes(yes), DefArrowSizeX + DefBlockSizeX + x * (DefBlockSizeX + DefArrowSizeX), CInt(DefBlockSizeY / 2 + y * (DefBlockSizeY + DefArrowSizeY)))
                            Case 1
                                g.DrawImage(bArrowYes(yes), CInt(DefArrowSizeX + DefBlockSizeX / 2 + x * (DefBlockSizeX + DefArrowSizeX)), DefArrowSizeY + DefBlockSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                            Case 2
                                g.DrawImage(bArrowYes(yes), x * (DefBlockSizeX + DefArrowSizeX), CInt(DefArrowSizeY + DefBlockSizeY / 2 + y * (DefBlockSizeY + DefArrowSizeY)))
                            Case 3
                                g.DrawImage(bArrowYes(yes), CInt(DefBlockSizeX / 2 + x * (DefBlockSizeX + DefArrowSizeX)), y * (DefBlockSizeY + DefArrowSizeY))
                        End Select
                        '矢印（no）
                        Select Case no
                            ' Same four placements as the yes arrow, using bArrowNo indexed by no.
                            Case 0
                                g.DrawImage(bArrowNo(no), DefArrowSizeX + DefBlockSizeX + x * (DefBlockSizeX + DefArrowSizeX), CInt(DefBlockSizeY / 2 + y * (DefBlockSizeY + DefArrowSizeY)))
                            Case 1
                                g.DrawImage(bArrowNo(no), CInt(DefArrowSizeX + DefBlockSizeX / 2 + x * (DefBlockSizeX + DefArrowSizeX)), DefArrowSizeY + DefBlockSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                            Case 2
                                g.DrawImage(bArrowNo(no), x * (DefBlockSizeX + DefArrowSizeX), CInt(DefArrowSizeY + DefBlockSizeY / 2 + y * (DefBlockSizeY + DefArrowSizeY)))
                            Case 3
                                g.DrawImage(bArrowNo(no), CInt(DefBlockSizeX / 2 + x * (DefBlockSizeX + DefArrowSizeX)), y * (DefBlockSizeY + DefArrowSizeY))
                        End Select
                End Select
            ' RACERF shows exits as line pieces inside the cell. bLine is indexed by direction,
            ' and every piece is drawn at the cell origin, so each image must carry its own
            ' position within the cell.
            Case BODY_TYPE_RACERF
                Select Case typ
                    Case 0, 4
                    ' Type 2 is left out of this list because its own branch below adds flow
                    ' arrows after the line.
                    Case 1, 3, 6, 7, 9, 10, 13, 14
                        'ネットの線
                        g.DrawImage(bLine(yes), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                    ' Type 2 draws its yes line and, when lines arrive from two or more sides, an
                    ' arrow head on each of those sides.
                    Case 2
                        'ネットの線
                        g.DrawImage(bLine(yes), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                        ' Counts the set bits of lineline. For example, lines arriving from the
                        ' left and from below give 8 Or 1 = 9, a count of 2, so bArrowFlowchart(2)
                        ' and bArrowFlowchart(1) are drawn. A single incoming line (count 1) gets
                        ' no arrow head.
                        If (IIf(lineline And 8, 1, 0) + IIf(lineline And 4, 1, 0) + IIf(lineline And 2, 1, 0) + IIf(lineline And 1, 1, 0)) >= 2 Then
                            If (lineline And 8) = 8 Then
                                g.DrawImage(bArrowFlowchart(2), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                            End If
                            If (lineline And 4) = 4 Then
                                g.DrawImage(bArrowFlowchart(0), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                            End If
                            If (lineline And 2) = 2 Then
                                g.DrawImage(bArrowFlowchart(3), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                            End If
                            If (lineline And 1) = 1 Then
                                g.DrawImage(bArrowFlowchart(1), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                            End If
                        End If
                    ' Two-exit types draw both their yes and no line pieces.
                    Case 5, 8, 11, 12, 15
                        'ネットの線
                        g.DrawImage(bLine(yes), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                        g.DrawImage(bLine(no), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                End Select
        End Select
        ' The block image goes over the lines and arrows drawn so far, and it covers whatever part
        ' of them falls inside its area. bBlock is indexed by typ, so typ must be a valid index
        ' into it.
        If x = -1 And y = -1 Then
            g.DrawImage(bBlock(typ), 3, 3)
            ' In the lone RACERF drawing, type 2 shows all four line pieces, because there are no
            ' neighbours to choose from.
            If sBODY_TYPE = BODY_TYPE_RACERF And typ = 2 Then
                g.DrawImage(bLine(0), 3, 3)
                g.DrawImage(bLine(1), 3, 3)
                g.DrawImage(bLine(2), 3, 3)
                g.DrawImage(bLine(3), 3, 3)
            End If
        Else
            g.DrawImage(bBlock(typ), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
        End If
        ' The detail layer is drawn over the block image. Types 0, 1 and 2 add nothing here.
        Select Case typ
            '追加：始まり、終わり、プロトブロック開始
            Case 0, 1, 2
            Case 3
                'プロトブロックの開始ブロック
                Select Case data1
                    Case 0
                        work = "A"
                    Case 1
                        work = "B"
                    Case 2
                        work = "C"
                    Case 3
                        work = "D"
                    Case 4
                        work = "E"
                    Case 5
                        work = "F"
                    Case 6
                        work = "G"
                    Case 7
                        work = "H"
                    Case 8
                        work = "I"
                    Case 9
                        work = "J"
                    Case 10
                        work = "K"
                    Case 11
                        work = "L"
                    Case 12
                        work = "M"
                    Case 13
                        work = "N"
                    Case 14
                        work = "O"
                    Case 15
                        work = "P"
                End Select
                Select Case sBODY_TYPE
                    Case BODY_TYPE_RACERF
                        ' RACERF draws the letter at 24 points and sets NoWrap, placed at cell
                        ' offset 21,14 (24,17 alone). Other body types use the same size at 22,15
                        ' with no flags.
                        Font = New Font("MS UI Gothic", 24, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 24
                            work_y = 17
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 21
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 14
                        End If
                        sf.FormatFlags = StringFormatFlags.NoWrap
                        g.DrawString(work, Font, Brushes.White, work_x, work_y, sf)
                    Case Else
                        Font = New Font("MS UI Gothic", 24, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 25
                            work_y = 18
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 22
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 15
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.White, work_x, work_y, sf)
                End Select
                'プロトブロック
            Case 4
                ' Type 4 uses the same letter table as type 3. Outside RACERF it draws a 12-point
                ' letter near the block's top right (offset 47,3) instead of a large centred one.
                Select Case data1
                    Case 0
                        work = "A"
                    Case 1
                        work = "B"
                    Case 2
                        work = "C"
                    Case 3
                        work = "D"
                    Case 4
                        work = "E"
                    Case 5
                        work = "F"
                    Case 6
                        work = "G"
                    Case 7
                        work = "H"
                    Case 8
                        work = "I"
                    Case 9
                        work = "J"
                    Case 10
                        work = "K"
                    Case 11
                        work = "L"
                    Case 12
                        work = "M"
                    Case 13
                        work = "N"
                    Case 14
                        work = "O"
                    Case 15
                        work = "P"
                End Select
                Select Case sBODY_TYPE
                    Case BODY_TYPE_RACERF
                        ' RACERF draws the type 4 letter one pixel lower than the type 3 letter,
                        ' at offset 21,15 and 24,18 alone.
                        Font = New Font("MS UI Gothic", 24, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 24
                            work_y = 18
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 21
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 15
                        End If
                        sf.FormatFlags = StringFormatFlags.NoWrap
                        g.DrawString(work, Font, Brushes.White, work_x, work_y, sf)
                    Case Else
                        Font = New Font("MS UI Gothic", 12, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 50
                            work_y = 6
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 47
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 3
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.White, work_x, work_y, sf)
                End Select
            ' Type 5 shows sensor conditions: data1 is a per-bit mask, and data2 gives the wanted
            ' state of each bit that is not masked.
            Case 5
                Select Case sBODY_TYPE
                    ' Four-sensor body types test bits 3 down to 0. A mask bit set in data1 wins
                    ' over data2, which decides between the On and Off images.
                    Case BODY_TYPE_MINI, BODY_TYPE_RACER, BODY_TYPE_RACERA
                        For loop_t = 3 To 0 Step -1
                            ' Worked example: data1 = 2 (binary 0010) and data2 = 9 (1001). Bit 3
                            ' draws bSensorOn(3), bit 2 bSensorOff(2), bit 1 bSensorMask(1) and
                            ' bit 0 bSensorOn(0).
                            If (data1 And (2 ^ loop_t)) <> 0 Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bSensorMask(loop_t), 3, 3)
                                Else
                                    g.DrawImage(bSensorMask(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            ElseIf (data2 And (2 ^ loop_t)) <> 0 Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bSensorOn(loop_t), 3, 3)
                                Else
                                    g.DrawImage(bSensorOn(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            Else
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bSensorOff(loop_t), 3, 3)
                                Else
                                    g.DrawImage(bSensorOff(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            End If
                        Next loop_t
                    ' MC and OMNI use the same rule over eight bits, 7 down to 0, with the
                    ' bSensor2 image sets.
                    Case BODY_TYPE_MC, BODY_TYPE_OMNI
                        For loop_t = 7 To 0 Step -1
                            If (data1 And (2 ^ loop_t)) <> 0 Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bSensor2Mask(loop_t), 3, 3)
                                Else
                                    g.DrawImage(bSensor2Mask(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            ElseIf (data2 And (2 ^ loop_t)) <> 0 Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bSensor2On(loop_t), 3, 3)
                                Else
                                    g.DrawImage(bSensor2On(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            Else
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bSensor2Off(loop_t), 3, 3)
                                Else
                                    g.DrawImage(bSensor2Off(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            End If
                        Next loop_t
                        'センサー条件
                    Case BODY_TYPE_RACERF
                        ' RACERF draws the condition as text, one character per bit from bit 3
                        ' down: "-" for masked, "1" for on and "0" for off. The example above
                        ' gives "10-1". The lone drawing always shows "0000".
                        If x = -1 And y = -1 Then
                            work = "0000"
                        Else
                            work = ""
                            For loop_t = 3 To 0 Step -1
                                If (data1 And (2 ^ loop_t)) <> 0 Then
                                    work = work & "-"
                                ElseIf (data2 And (2 ^ loop_t)) <> 0 Then
                                    work = work & "1"
                                Else
                                    work = work & "0"
                                End If
                            Next loop_t
                        End If
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 21
                            work_y = 36
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 18
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 33
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        ' The Y and N exit labels are drawn only in a grid cell, red for the yes
                        ' direction and blue for the no direction.
                        If x <> -1 And y <> -1 Then
                            work = "Y"
                            Font = New Font("Arial", 12, FontStyle.Bold)
                            ' Label offsets per direction: 0 is 54,14 (right side), 1 is 34,49
                            ' (bottom), 2 is 0,14 (left) and 3 is 34,0 (top). A direction outside
                            ' 0 to 3 keeps the previous work_x and work_y, which here is the
                            ' position of the condition text.
                            Select Case yes
                                Case 0
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 54
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 14
                                Case 1
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 49
                                Case 2
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 0
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 14
                                Case 3
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 0
                            End Select
                            sf.FormatFlags = 0
                            g.DrawString(work, Font, Brushes.Red, work_x, work_y, sf)
                            work = "N"
                            Font = New Font("Arial", 12, FontStyle.Bold)
                            Select Case no
                                Case 0
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 54
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 14
                                Case 1
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 49
                                Case 2
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 0
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 14
                                Case 3
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 0
                            End Select
                            sf.FormatFlags = 0
                            g.DrawString(work, Font, Brushes.Blue, work_x, work_y, sf)
                        End If
                End Select
            ' Type 6 shows two signed values, data1 on the left and data2 on the right. Depending
            ' on the body type, each is drawn as text, as an image chosen from its size, or as
            ' both.
            Case 6
                Select Case sBODY_TYPE
                    Case BODY_TYPE_MINI, BODY_TYPE_MC
                        'モーター情報
                        work = FormatNumber(CStr(data1), 0, TriState.True, TriState.False, TriState.True)
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 6
                            work_y = 29
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 3
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 26
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        '右
                        work = FormatNumber(CStr(data2), 0, TriState.True, TriState.False, TriState.True)
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 37
                            work_y = 29
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 26
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        ' The image index is the size divided by 25 with integer division. 60
                        ' gives 60 \ 25 = 2, so bMotorLeftPlus(2), and -100 gives
                        ' bMotorLeftMinus(4). A value of 0 draws no image, and the image arrays
                        ' must reach index size \ 25 for the largest value passed.
                        If 0 < data1 Then
                            If x = -1 And y = -1 Then
                                g.DrawImage(bMotorLeftPlus(data1 \ 25), 3, 3)
                            Else
                                g.DrawImage(bMotorLeftPlus(data1 \ 25), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                            End If
                        ElseIf data1 < 0 Then
                            If x = -1 And y = -1 Then
                                g.DrawImage(bMotorLeftMinus((-1 * data1) \ 25), 3, 3)
                            Else
                                g.DrawImage(bMotorLeftMinus((-1 * data1) \ 25), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                            End If
                        End If
                        If 0 < data2 Then
                            If x = -1 And y = -1 Then
                                g.DrawImage(bMotorRightPlus(data2 \ 25), 3, 3)
                            Else
                                g.DrawImage(bMotorRightPlus(data2 \ 25), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                            End If
                        ElseIf data2 < 0 Then
                            If x = -1 And y = -1 Then
                                g.DrawImage(bMotorRightMinus((-1 * data2) \ 25), 3, 3)
                            Else
                                g.DrawImage(bMotorRightMinus((-1 * data2) \ 25), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                            End If
                        End If
                    ' RACER and RACERA draw the two numbers only in a grid cell. The lone drawing
                    ' computes the positions but skips DrawString.
                    Case BODY_TYPE_RACER, BODY_TYPE_RACERA
                        '左
                        work = FormatNumber(CStr(data1), 0, TriState.True, TriState.False, TriState.True)
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 6
                            work_y = 49
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 3
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 46
                        End If
                        sf.FormatFlags = 0
                        If Not (x = -1) And Not (y = -1) Then
                            g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        End If
                        '右
                        work = FormatNumber(CStr(data2), 0, TriState.True, TriState.False, TriState.True)
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 55
                            work_y = 49
                        Else
                            ' Right-aligns the right number by about 6 pixels per missing
                            ' character, out of four. For example, "5" has length 1, so the offset
                            ' is 34 + 3 * 6 = 52, while "-100" has length 4 and stays at 34. A
                            ' grouped value such as "1,000" is longer than four characters and
                            ' gives a negative shift.
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34 + (4 - work.Length) * 6
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 46
                        End If
                        sf.FormatFlags = 0
                        If Not (x = -1) And Not (y = -1) Then
                            g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        End If
                    ' RACERF draws both numbers in the lone drawing too, at offset 4,39 for the
                    ' left number and with the same right-align shift for the right one.
                    Case BODY_TYPE_RACERF
                        '左
                        work = FormatNumber(CStr(data1), 0, TriState.True, TriState.False, TriState.True)
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 7
                            work_y = 42
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 4
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 39
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        '右
                        work = FormatNumber(CStr(data2), 0, TriState.True, TriState.False, TriState.True)
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 55
                            work_y = 42
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34 + (4 - work.Length) * 6
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 39
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                    ' OMNI packs a flag into bit 0 of each value. When the bit is clear, the
                    ' number is drawn at offset 19 with the bMotor images. When it is set, the
                    ' number is drawn at offset 33 with the bMotor2 images. The shown number
                    ' always has bit 0 cleared.
                    Case BODY_TYPE_OMNI
                        If (data1 And &H1%) = 0 Then
                            ' Masks with a Long, then reads the result back as a signed 32-bit
                            ' number through Hex and base-16 ToInt32, which keeps the sign. For
                            ' example, data1 = -49 is FFFFFFCF in two's complement, masking gives
                            ' FFFFFFCE, and ToInt32 returns -50. Bit 0 was set, so the text "-50"
                            ' goes in the lower row.
                            work = FormatNumber(CStr(Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16)), 0, TriState.True, TriState.False, TriState.True)
                            Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                            If x = -1 And y = -1 Then
                                work_x = 6
                                work_y = 22
                            Else
                                work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 3
                                work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 19
                            End If
                            sf.FormatFlags = 0
                            g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        Else
                            work = FormatNumber(CStr(Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16)), 0, TriState.True, TriState.False, TriState.True)
                            Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                            If x = -1 And y = -1 Then
                                work_x = 6
                                work_y = 36
                            Else
                                work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 3
                                work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 33
                            End If
                            sf.FormatFlags = 0
                            g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        End If
                        If (data2 And &H1%) = 0 Then
                            work = FormatNumber(CStr(Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16)), 0, TriState.True, TriState.False, TriState.True)
                            Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                            If x = -1 And y = -1 Then
                                work_x = 37
                                work_y = 22
                            Else
                                work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34
                                work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 19
                            End If
                            sf.FormatFlags = 0
                            g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        Else
                            work = FormatNumber(CStr(Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16)), 0, TriState.True, TriState.False, TriState.True)
                            Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                            If x = -1 And y = -1 Then
                                work_x = 37
                                work_y = 36
                            Else
                                work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34
                                work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 33
                            End If
                            sf.FormatFlags = 0
                            g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        End If
                        ' Chooses the image the same way as the other bodies, size \ 25 of the
                        ' decoded value. Continuing the -49 example, bit 0 is set and the value is
                        ' -50, so bMotor2LeftMinus(2) is drawn.
                        If (data1 And &H1%) = 0 Then
                            If 0 < Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16) Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bMotorLeftPlus(Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16) \ 25), 3, 3)
                                Else
                                    g.DrawImage(bMotorLeftPlus(Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16) \ 25), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            ElseIf Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16) < 0 Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bMotorLeftMinus((-1 * Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16)) \ 25), 3, 3)
                                Else
                                    g.DrawImage(bMotorLeftMinus((-1 * Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16)) \ 25), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            End If
                        Else
                            If 0 < Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16) Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bMotor2LeftPlus(Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16) \ 25), 3, 3)
                                Else
                                    g.DrawImage(bMotor2LeftPlus(Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16) \ 25), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            ElseIf Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16) < 0 Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bMotor2LeftMinus((-1 * Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16)) \ 25), 3, 3)
                                Else
                                    g.DrawImage(bMotor2LeftMinus((-1 * Convert.ToInt32(Hex(data1 And &HFFFFFFFEL), 16)) \ 25), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            End If
                        End If
                        ' The right value follows the same decoding, with the bMotorRight and
                        ' bMotor2Right sets chosen by bit 0 of data2.
                        If (data2 And &H1%) = 0 Then
                            If 0 < Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16) Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bMotorRightPlus(Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16) \ 25), 3, 3)
                                Else
                                    g.DrawImage(bMotorRightPlus(Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16) \ 25), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            ElseIf Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16) < 0 Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bMotorRightMinus((-1 * Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16)) \ 25), 3, 3)
                                Else
                                    g.DrawImage(bMotorRightMinus((-1 * Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16)) \ 25), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            End If
                        Else
                            If 0 < Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16) Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bMotor2RightPlus(Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16) \ 25), 3, 3)
                                Else
                                    g.DrawImage(bMotor2RightPlus(Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16) \ 25), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            ElseIf Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16) < 0 Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bMotor2RightMinus((-1 * Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16)) \ 25), 3, 3)
                                Else
                                    g.DrawImage(bMotor2RightMinus((-1 * Convert.ToInt32(Hex(data2 And &HFFFFFFFEL), 16)) \ 25), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            End If
                        End If
                End Select
            Case 7
                ' Types 7, 8 and 9 share this two-range scale. Below 100 the value is data1 / 100
                ' with two decimals, so 50 gives "0.50" and 99 gives "0.99". From 100 up it is 1 +
                ' (data1 - 100) / 10 with one decimal, so 100 gives "1.0" and 125 gives "3.5".
                ' String84 is appended in both ranges.
                If data1 < 100 Then
                    work = FormatNumber(CStr(data1 / 100), 2, TriState.True, TriState.False, TriState.True) & My.Resources.String84.ToString
                Else
                    work = FormatNumber(CStr(1 + (data1 - 100) / 10), 1, TriState.True, TriState.False, TriState.True) & My.Resources.String84.ToString
                End If
                Select Case sBODY_TYPE
                    ' RACERF draws only the number, at offset 14,36. Other body types add a second
                    ' red line from String51 beneath it.
                    Case BODY_TYPE_RACERF
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 17
                            work_y = 39
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 14
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 36
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                    Case Else
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 6
                            work_y = 8
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 3
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 5
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        ' The second line is a fixed resource string, drawn 12 pixels below the
                        ' number.
                        work = My.Resources.String51.ToString
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 6
                            work_y = 20
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 3
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 17
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Red, work_x, work_y, sf)
                End Select
            Case 8
                ' Type 8 adds a comparison to the number: data2 0 to 3 appends one of four
                ' resource strings, and any other value appends nothing.
                If data1 < 100 Then
                    work = FormatNumber(CStr(data1 / 100), 2, TriState.True, TriState.False, TriState.True) & My.Resources.String84.ToString
                Else
                    work = FormatNumber(CStr(1 + (data1 - 100) / 10), 1, TriState.True, TriState.False, TriState.True) & My.Resources.String84.ToString
                End If
                Select Case sBODY_TYPE
                    Case BODY_TYPE_RACERF
                        Select Case data2
                            Case 0
                                work = work & My.Resources.String_Greater.ToString
                            Case 1
                                work = work & My.Resources.String_Less.ToString
                            Case 2
                                work = work & My.Resources.String_Equal.ToString
                            Case 3
                                work = work & My.Resources.String_NotEqual.ToString
                        End Select
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 7
                            work_y = 40
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 4
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 37
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        ' Same Y and N label placement as type 5, but drawn in the 12-point font
                        ' used for the block letters rather than Arial.
                        If Not (x = -1) And Not (y = -1) Then
                            work = "Y"
                            Font = New Font("MS UI Gothic", 12, FontStyle.Bold)
                            Select Case yes
                                Case 0
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 54
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 14
                                Case 1
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 49
                                Case 2
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 0
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 14
                                Case 3
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 0
                            End Select
                            sf.FormatFlags = 0
                            g.DrawString(work, Font, Brushes.Red, work_x, work_y, sf)
                            work = "N"
                            Font = New Font("MS UI Gothic", 12, FontStyle.Bold)
                            Select Case no
                                Case 0
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 54
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 14
                                Case 1
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 49
                                Case 2
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 0
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 14
                                Case 3
                                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 34
                                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 0
                            End Select
                            sf.FormatFlags = 0
                            g.DrawString(work, Font, Brushes.Blue, work_x, work_y, sf)
                        End If
                    Case Else
                        ' Non-RACERF bodies use the same comparison suffix, then add a green
                        ' String52 line below.
                        Select Case data2
                            Case 0
                                work = work & My.Resources.String_Greater.ToString
                            Case 1
                                work = work & My.Resources.String_Less.ToString
                            Case 2
                                work = work & My.Resources.String_Equal.ToString
                            Case 3
                                work = work & My.Resources.String_NotEqual.ToString
                        End Select
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 6
                            work_y = 8
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 3
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 5
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        ' Fixed second line for type 8, 12 pixels below the first and drawn in
                        ' green.
                        work = My.Resources.String52.ToString
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 6
                            work_y = 20
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 3
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 17
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Green, work_x, work_y, sf)
                End Select
            Case 9
                ' Type 9 uses the same number format. Outside RACERF it draws two pixels further
                ' right than types 7 and 8, with a blue String53 line beneath.
                If data1 < 100 Then
                    work = FormatNumber(CStr(data1 / 100), 2, TriState.True, TriState.False, TriState.True) & My.Resources.String84.ToString
                Else
                    work = FormatNumber(CStr(1 + (data1 - 100) / 10), 1, TriState.True, TriState.False, TriState.True) & My.Resources.String84.ToString
                End If
                Select Case sBODY_TYPE
                    Case BODY_TYPE_RACERF
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 17
                            work_y = 39
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 14
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 36
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                    Case Else
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 8
                            work_y = 8
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 5
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 5
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        work = My.Resources.String53.ToString
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 8
                            work_y = 20
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 5
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 17
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Blue, work_x, work_y, sf)
                End Select
            Case 10
                ' data1 0 to 49 selects one resource string in the order listed. Any other value
                ' leaves work empty, so nothing visible is drawn.
                Select Case data1
                    Case 0
                        work = My.Resources.String_OFF.ToString
                    Case 1
                        work = My.Resources.String_3C.ToString
                    Case 2
                        work = My.Resources.String_3CS.ToString
                    Case 3
                        work = My.Resources.String_3D.ToString
                    Case 4
                        work = My.Resources.String_3DS.ToString
                    Case 5
                        work = My.Resources.String_3E.ToString
                    Case 6
                        work = My.Resources.String_3F.ToString
                    Case 7
                        work = My.Resources.String_3FS.ToString
                    Case 8
                        work = My.Resources.String_3G.ToString
                    Case 9
                        work = My.Resources.String_3GS.ToString
                    Case 10
                        work = My.Resources.String_3A.ToString
                    Case 11
                        work = My.Resources.String_3AS.ToString
                    Case 12
                        work = My.Resources.String_3B.ToString
                    Case 13
                        work = My.Resources.String_4C.ToString
                    Case 14
                        work = My.Resources.String_4CS.ToString
                    Case 15
                        work = My.Resources.String_4D.ToString
                    Case 16
                        work = My.Resources.String_4DS.ToString
                    Case 17
                        work = My.Resources.String_4E.ToString
                    Case 18
                        work = My.Resources.String_4F.ToString
                    Case 19
                        work = My.Resources.String_4FS.ToString
                    Case 20
                        work = My.Resources.String_4G.ToString
                    Case 21
                        work = My.Resources.String_4GS.ToString
                    Case 22
                        work = My.Resources.String_4A.ToString
                    Case 23
                        work = My.Resources.String_4AS.ToString
                    Case 24
                        work = My.Resources.String_4B.ToString
                    Case 25
                        work = My.Resources.String_5C.ToString
                    Case 26
                        work = My.Resources.String_5CS.ToString
                    Case 27
                        work = My.Resources.String_5D.ToString
                    Case 28
                        work = My.Resources.String_5DS.ToString
                    Case 29
                        work = My.Resources.String_5E.ToString
                    Case 30
                        work = My.Resources.String_5F.ToString
                    Case 31
                        work = My.Resources.String_5FS.ToString
                    Case 32
                        work = My.Resources.String_5G.ToString
                    Case 33
                        work = My.Resources.String_5GS.ToString
                    Case 34
                        work = My.Resources.String_5A.ToString
                    Case 35
                        work = My.Resources.String_5AS.ToString
                    Case 36
                        work = My.Resources.String_5B.ToString
                    Case 37
                        work = My.Resources.String_6C.ToString
                    Case 38
                        work = My.Resources.String_6CS.ToString
                    Case 39
                        work = My.Resources.String_6D.ToString
                    Case 40
                        work = My.Resources.String_6DS.ToString
                    Case 41
                        work = My.Resources.String_6E.ToString
                    Case 42
                        work = My.Resources.String_6F.ToString
                    Case 43
                        work = My.Resources.String_6FS.ToString
                    Case 44
                        work = My.Resources.String_6G.ToString
                    Case 45
                        work = My.Resources.String_6GS.ToString
                    Case 46
                        work = My.Resources.String_6A.ToString
                    Case 47
                        work = My.Resources.String_6AS.ToString
                    Case 48
                        work = My.Resources.String_6B.ToString
                    Case 49
                        work = My.Resources.String_7C.ToString
                End Select
                ' RACERF places this text at offset 18,36 and the other body types at 5,5, both in
                ' the 9-point font.
                Select Case sBODY_TYPE
                    Case BODY_TYPE_RACERF
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 21
                            work_y = 39
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 18
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 36
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                    Case Else
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 8
                            work_y = 8
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 5
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 5
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                End Select
            Case 11
                ' Type 11 picks the switch image by using data1 directly as the index, so data1
                ' must be a valid index into bMicroswOnOff or bMicrosw2OnOff. RACERF draws nothing
                ' for this type.
                Select Case sBODY_TYPE
                    Case BODY_TYPE_MINI, BODY_TYPE_RACER, BODY_TYPE_RACERA
                        If x = -1 And y = -1 Then
                            g.DrawImage(bMicroswOnOff(data1), 3, 3)
                        Else
                            g.DrawImage(bMicroswOnOff(data1), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                        End If
                    Case BODY_TYPE_MC, BODY_TYPE_OMNI
                        If x = -1 And y = -1 Then
                            g.DrawImage(bMicrosw2OnOff(data1), 3, 3)
                        Else
                            g.DrawImage(bMicrosw2OnOff(data1), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                        End If
                End Select
            Case 12
                ' Type 12 draws four bit images from bit 3 down to 0: bDipswOn where the bit of
                ' data1 is set and bDipswOff where it is clear. The body type is not checked for
                ' this type.
                For loop_t = 3 To 0 Step -1
                    If (data1 And (2 ^ loop_t)) <> 0 Then
                        If x = -1 And y = -1 Then
                            g.DrawImage(bDipswOn(loop_t), 3, 3)
                        Else
                            g.DrawImage(bDipswOn(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                        End If
                    Else
                        If x = -1 And y = -1 Then
                            g.DrawImage(bDipswOff(loop_t), 3, 3)
                        Else
                            g.DrawImage(bDipswOff(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                        End If
                    End If
                Next loop_t
            Case 13
                Select Case sBODY_TYPE
                    Case BODY_TYPE_MINI, BODY_TYPE_MC, BODY_TYPE_OMNI
                        ' MINI, MC and OMNI draw the angle as a number, then pick one of seven
                        ' images.
                        work = FormatNumber(CStr(data1), 0, TriState.True, TriState.False, TriState.True)
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 22
                            work_y = 48
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 19
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 45
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        If x = -1 And y = -1 Then
                            ' The index is (data1 + 90) / 180 * 6, rounded by CInt to the nearest
                            ' even integer on a tie. For example, -90 gives 0, 0 gives 3, 90 gives
                            ' 6, 45 gives 4.5, which rounds to 4, and 15 gives 3.5, which rounds
                            ' to 4.
                            g.DrawImage(bServoAngle(CInt((data1 + 90) / 180 * 6)), 3, 3)
                        Else
                            g.DrawImage(bServoAngle(CInt((data1 + 90) / 180 * 6)), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                        End If
                    Case BODY_TYPE_RACER, BODY_TYPE_RACERA
                        ' RACER and RACERA append a degree sign and draw the text only in a grid
                        ' cell.
                        work = FormatNumber(CStr(data1), 0, TriState.True, TriState.False, TriState.True) & "°"
                        Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 31
                            work_y = 53
                        Else
                            ' Shifts the text left by 5 pixels per character beyond two. For
                            ' example, "5°" stays at 28, while "-30°" has length 4 and moves to 28
                            ' - 10 = 18.
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 28 - (work.Length - 2) * 5
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 50
                        End If
                        sf.FormatFlags = 0
                        If Not (x = -1) And Not (y = -1) Then
                            g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        End If

                        ' Buckets the size of the angle: 20 or more gives 2, 5 to 19 gives 1 and
                        ' below 5 gives 0. The sign is then restored.
                        m = Math.Abs(data1)

                        If (Not (m < (20))) Then
                            m = 2
                        ElseIf (Not (m < (5))) Then
                            m = 1
                        Else
                            m = 0
                        End If

                        ' For example, data1 = -30 gives bucket 2, then m = -2, so the image index
                        ' m + 3 is 1. data1 = 7 gives index 4 and 0 gives index 3. Indices
                        ' therefore run from 1 to 5.
                        m = m * Math.Sign(data1)

                        ' The lone drawing always uses bServo2Angle(2), whatever data1 is.
                        If x = -1 And y = -1 Then
                            g.DrawImage(bServo2Angle(2), 3, 3)
                        Else
                            g.DrawImage(bServo2Angle(m + 3), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                        End If
                End Select
            Case 14
                ' Four LED bits, bit 3 down to 0. A set bit draws bLedOn and a clear bit
                ' draws bLedOff.
                For loop_t = 3 To 0 Step -1
                    If (data1 And (2 ^ loop_t)) <> 0 Then
                        If x = -1 And y = -1 Then
                            g.DrawImage(bLedOn(loop_t), 3, 3)
                        Else
                            g.DrawImage(bLedOn(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                        End If
                    Else
                        If x = -1 And y = -1 Then
                            g.DrawImage(bLedOff(loop_t), 3, 3)
                        Else
                            g.DrawImage(bLedOff(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                        End If
                    End If
                Next loop_t
                ' The LED caption is drawn in white at the top left after the four bit images,
                ' whatever the body type.
                work = "LED"
                Font = New Font("MS UI Gothic", 9, FontStyle.Bold)
                If x = -1 And y = -1 Then
                    work_x = 6
                    work_y = 8
                Else
                    work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 3
                    work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 5
                End If
                sf.FormatFlags = 0
                g.DrawString(work, Font, Brushes.White, work_x, work_y, sf)
            Case 15
                Select Case sBODY_TYPE
                    Case BODY_TYPE_MINI, BODY_TYPE_RACER, BODY_TYPE_RACERA
                        ' Type 15 on four-sensor bodies: data2 holds one byte per sensor, with the
                        ' first sensor in the top byte. In each byte the top two bits mark the
                        ' sensor as used, and the low six bits hold a value that is shown doubled.
                        m = data2
                        For loop_t = 0 To 3 Step 1
                            work = ""
                            ' For example, a top byte of &H8A has bit 7 set, so the sensor is
                            ' used. Its low six bits are 10, so the text is "20", padded on the
                            ' left to " 20". A byte with both top bits clear draws an empty
                            ' string.
                            If (m And &HC0000000) <> 0 Then
                                work = work & (((m >> 24) And 63) * 2).ToString("0").PadLeft(3)
                            End If
                            ' Shifting left by 8 moves the next byte into the top position for the
                            ' next column. Text column 0 is therefore the top byte of data2, and
                            ' column 3 is the low byte.
                            m = m << 8
                            Font = New Font("MS UI Gothic", 8, FontStyle.Bold)
                            If x = -1 And y = -1 Then
                                ' Columns step right by 12 pixels per sensor, and
                                ' odd columns sit 7 pixels lower, which staggers the labels.
                                work_x = 9 + loop_t * 12
                                work_y = 33 + (loop_t Mod 2) * 7
                            Else
                                work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 6 + loop_t * 12
                                work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 30 + (loop_t Mod 2) * 7
                            End If
                            sf.FormatFlags = 0
                            g.DrawString(work, Font, Brushes.White, work_x, work_y, sf)
                        Next loop_t
                        ' Bit 24 of data1 chooses between String82 (clear) and String83 (set) for
                        ' the caption under the values.
                        Select Case (data1 And &H1000000) >> 24
                            Case 0
                                work = My.Resources.String82.ToString
                            Case 1
                                work = My.Resources.String83.ToString
                        End Select
                        Font = New Font("MS UI Gothic", 7, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 6
                            work_y = 47
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 3
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 44
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.White, work_x, work_y, sf)
                        ' The image loop reads the same bytes top first but counts loop_t down
                        ' from 3. The top byte of data2 goes with image index 3, while in the text
                        ' loop above it went with column 0.
                        m = data2
                        For loop_t = 3 To 0 Step -1
                            If (m And &HC0000000L) = 0 Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bSensorMask(loop_t), 3, 3)
                                Else
                                    g.DrawImage(bSensorMask(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            ElseIf Not (((m >> 24) And 63) < 25) Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bSensorOn(loop_t), 3, 3)
                                Else
                                    g.DrawImage(bSensorOn(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            Else
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bSensorOff(loop_t), 3, 3)
                                Else
                                    g.DrawImage(bSensorOff(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            End If
                            m = m << 8
                        Next loop_t
                    Case BODY_TYPE_MC, BODY_TYPE_OMNI
                        ' MC and OMNI have eight sensors, one per byte: data1 bytes 3 to 0, then
                        ' data2 bytes 3 to 0. This first row gathers bytes 3 and 1 of each value,
                        ' top first. Bit 24 is the caption flag, so it is cleared from the first
                        ' sensor's byte.
                        m = data1 And &HFE000000
                        m = m Or ((data1 And &HFF00) << 8)
                        m = m Or ((data2 And &HFF000000L) >> 16)
                        m = m Or ((data2 And &HFF00) >> 8)
                        ' Draws four values in the first row at offset 3 plus 15 pixels per
                        ' column, using the same test for a used sensor and the same doubling as
                        ' the four-sensor bodies. Unpadded text is used here.
                        For loop_t = 0 To 3 Step 1
                            If (m And &HC0000000) <> 0 Then
                                work = (((m >> 24) And 63) * 2).ToString("0")
                            Else
                                work = ""
                            End If
                            m = m << 8
                            Font = New Font("MS UI Gothic", 6, FontStyle.Bold)
                            If x = -1 And y = -1 Then
                                work_x = 6 + loop_t * 15
                                work_y = 32
                            Else
                                work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 3 + loop_t * 15
                                work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 29
                            End If
                            sf.FormatFlags = 0
                            g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        Next loop_t
                        ' The second row gathers bytes 2 and 0 of each value. It is drawn 4 pixels
                        ' right of and 6 pixels below the first row, so the two rows of labels are
                        ' staggered.
                        m = (data1 And &HFF0000) << 8
                        m = m Or ((data1 And &HFF) << 16)
                        m = m Or ((data2 And &HFF0000) >> 8)
                        m = m Or (data2 And &HFF)
                        work = "    "
                        For loop_t = 0 To 3 Step 1
                            If (m And &HC0000000) <> 0 Then
                                work = (((m >> 24) And 63) * 2).ToString("0")
                            Else
                                work = ""
                            End If
                            m = m << 8
                            Font = New Font("MS UI Gothic", 6, FontStyle.Bold)
                            If x = -1 And y = -1 Then
                                work_x = 10 + loop_t * 15
                                work_y = 38
                            Else
                                work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 7 + loop_t * 15
                                work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 35
                            End If
                            sf.FormatFlags = 0
                            g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        Next loop_t
                        ' Same caption choice from bit 24 of data1 as on the four-sensor bodies,
                        ' drawn in black at offset 3,42.
                        Select Case (data1 And &H1000000L) >> 24
                            Case 0
                                work = My.Resources.String82.ToString
                            Case 1
                                work = My.Resources.String83.ToString
                        End Select
                        Font = New Font("MS UI Gothic", 7, FontStyle.Bold)
                        If x = -1 And y = -1 Then
                            work_x = 6
                            work_y = 45
                        Else
                            work_x = DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX) + 3
                            work_y = DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY) + 42
                        End If
                        sf.FormatFlags = 0
                        g.DrawString(work, Font, Brushes.Black, work_x, work_y, sf)
                        ' Builds one four-bit status code per sensor in m. Bytes 3 to 0 of data1
                        ' fill the top four codes and bytes 3 to 0 of data2 the lower four. Each
                        ' code is 0 for unused, 2 for a value of 25 or more and 1 for a value
                        ' below 25.
                        m = 0
                        If (data1 And &HC0000000L) <> 0 Then
                            ' The first sensor's value is masked with &H3E000000, so bit 24, the
                            ' caption flag, does not add to the threshold test.
                            If (((data1 And &H3E000000) >> 24) >= 25) Then
                                m = m Or &H20000000
                            Else
                                m = m Or &H10000000
                            End If
                        End If
                        If (data1 And &HC00000L) <> 0 Then
                            If (((data1 And &H3F0000) >> 16) >= 25) Then
                                m = m Or &H2000000
                            Else
                                m = m Or &H1000000
                            End If
                        End If
                        If (data1 And &HC000L) <> 0 Then
                            If (((data1 And &H3F00) >> 8) >= 25) Then
                                m = m Or &H200000
                            Else
                                m = m Or &H100000
                            End If
                        End If
                        If (data1 And &HC0L) <> 0 Then
                            If ((data1 And &H3F) >= 25) Then
                                m = m Or &H20000
                            Else
                                m = m Or &H10000
                            End If
                        End If
                        If (data2 And &HC0000000L) <> 0 Then
                            If (((data2 And &H3F000000) >> 24) >= 25) Then
                                m = m Or &H2000%
                            Else
                                m = m Or &H1000%
                            End If
                        End If
                        If (data2 And &HC00000L) <> 0 Then
                            If (((data2 And &H3F0000) >> 16) >= 25) Then
                                m = m Or &H200
                            Else
                                m = m Or &H100
                            End If
                        End If
                        If (data2 And &HC000L) <> 0 Then
                            If (((data2 And &H3F00) >> 8) >= 25) Then
                                m = m Or &H20
                            Else
                                m = m Or &H10
                            End If
                        End If
                        ' For example, a low data2 byte of &H5E is used (bit 6 set) and has value
                        ' 30, so the lowest code becomes 2. That sensor then draws bSensor2On(0),
                        ' and its label in row two, column 3, reads "60".
                        If (data2 And &HC0L) <> 0 Then
                            If ((data2 And &H3F) >= 25) Then
                                m = m Or &H2
                            Else
                                m = m Or &H1
                            End If
                        End If
                        ' Reads the codes top first while loop_t counts down. The first sensor of
                        ' data1 therefore maps to image index 7, and the last sensor of data2 maps
                        ' to index 0.
                        For loop_t = 7 To 0 Step -1
                            If ((m And &HF0000000L) >> 28) = 0 Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bSensor2Mask(loop_t), 3, 3)
                                Else
                                    g.DrawImage(bSensor2Mask(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            ElseIf ((m And &HF0000000L) >> 28) = 2 Then
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bSensor2On(loop_t), 3, 3)
                                Else
                                    g.DrawImage(bSensor2On(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            Else
                                If x = -1 And y = -1 Then
                                    g.DrawImage(bSensor2Off(loop_t), 3, 3)
                                Else
                                    g.DrawImage(bSensor2Off(loop_t), DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
                                End If
                            End If
                            ' Shifting left by 4 brings the next status code into the top four
                            ' bits.
                            m = m << 4
                        Next loop_t
                End Select
        End Select
        '選択ブロック
        If sel = True Then
            ' The selection overlay is drawn last, so it sits over every other layer of the block.
            If x = -1 And y = -1 Then
                g.DrawImage(bSelect, 3, 3)
            Else
                g.DrawImage(bSelect, DefArrowSizeX + x * (DefBlockSizeX + DefArrowSizeX), DefArrowSizeY + y * (DefBlockSizeY + DefArrowSizeY))
            End If
        End If
    End Sub

End Class
