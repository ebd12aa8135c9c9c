
' The main window's editing and file jobs, driven through the mouse, key and menu events a user raises.
Public Class EditTests
    ''' <summary>
    ''' The program's own resource strings, so message assertions compare against the text the
    ''' program shows.
    ''' </summary>
    Private Shared ReadOnly Res As Resources.ResourceManager = pblock.My.Resources.ResourceManager

    ''' <summary>Opens the main window with the given body type and White line, powers 30.</summary>
    Private Shared Function Start(Optional ByVal body As String = "1") As main
        ' Ini values in the order the program reads them: the two 30s are the powers, the fourth
        ' "0" is the line colour and body is ninth; the window starts from them.
        Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", body, "512")
        Return Ui.StartMain()
    End Function

    ''' <summary>Raises a mouse event (Down, Move, Up, Wheel) on c at (x, y) in c's own coordinates.</summary>
    Private Shared Sub Mouse(ByVal c As Control, ByVal what As String, ByVal b As MouseButtons, ByVal x As Integer, ByVal y As Integer, Optional ByVal delta As Integer = 0)
        ' The event name is built from what, so "Down" raises OnMouseDown; the click count is
        ' always 1.
        Ui.Raise(c, "OnMouse" & what, New MouseEventArgs(b, 1, x, y, delta))
    End Sub

    Private Shared Sub Key(ByVal f As Form, ByVal k As Keys)
        Ui.Raise(f, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    ''' <summary>Holds mouse buttons and the Ctrl key down as Mono's X11 driver records them for Control.MouseButtons and ModifierKeys.</summary>
    Private Shared Sub Hold(ByVal b As MouseButtons, ByVal ctrl As Boolean)
        ' Mono's internal X11 driver type, reached by reflection; where it is absent GetType
        ' returns Nothing and the next line throws.
        Dim x11 As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11")
        x11.GetField("MouseState", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, b)
        Dim kb As Object = x11.GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' Index &H11 is the virtual-key code for Ctrl; the high bit &H80 marks it down and 0 marks
        ' it up.
        CType(kb.GetType().GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(kb), Byte())(&H11) = If(ctrl, CByte(&H80), CByte(0))
    End Sub

    ''' <summary>The centre of grid cell c on Picture1.</summary>
    Private Shared Function Cell(ByVal c As Integer) As Integer
        ' Cell 0 is centred one arrow plus half a block in, and each later cell adds one block and
        ' one arrow; the halving is integer division.
        Return Module1.DefArrowSizeX + (Module1.DefBlockSizeX + Module1.DefArrowSizeX) * c + Module1.DefBlockSizeX \ 2
    End Function

    Private Shared Sub Click(ByVal f As main, ByVal cx As Integer, ByVal cy As Integer)
        Drag(f, cx, cy, cx, cy)
    End Sub

    ''' <summary>Drags with the left button on the grid from cell (x1, y1) to cell (x2, y2); the same cell is a click.</summary>
    Private Shared Sub Drag(ByVal f As main, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Mouse(f.Picture1, "Move", MouseButtons.None, Cell(x1), Cell(y1))
        Mouse(f.Picture1, "Down", MouseButtons.Left, Cell(x1), Cell(y1))
        ' Moves are raised only when the cells differ, so a click is just Move, Down and Up on one
        ' point.
        If x1 <> x2 Or y1 <> y2 Then
            Mouse(f.Picture1, "Move", MouseButtons.Left, Cell(x2), Cell(y2))
            Mouse(f.Picture1, "Move", MouseButtons.Left, Cell(x2) + 6, Cell(y2))
        End If
        Mouse(f.Picture1, "Up", MouseButtons.Left, Cell(x2), Cell(y2))
    End Sub

    ''' <summary>Drags palette button b to a point of the form (formX, formY) and lets go; monoUp releases with Y = -1, as Mono's X11 driver hands a release left of b.</summary>
    Private Shared Sub DragPalette(ByVal b As Button, ByVal formX As Integer, ByVal formY As Integer, Optional ByVal monoUp As Boolean = False)
        Mouse(b, "Down", MouseButtons.Left, 10, 10)
        Mouse(b, "Move", MouseButtons.Left, 30, 30)
        ' Positions are in b's own coordinates, so the form point is reached by subtracting b's
        ' Left and Top.
        Mouse(b, "Move", MouseButtons.Left, formX - b.Left, formY - b.Top)
        Mouse(b, "Up", MouseButtons.Left, formX - b.Left, If(monoUp, -1, formY - b.Top))
    End Sub

    Private Shared Sub DragPalette(ByVal f As main, ByVal b As Button, ByVal cx As Integer, ByVal cy As Integer, Optional ByVal monoUp As Boolean = False)
        ' Picture1 sits inside Picture2, and its Left and Top go negative when the view scrolls,
        ' so adding both offsets still lands on the cell's centre.
        DragPalette(b, f.Picture2.Left + f.Picture1.Left + Cell(cx), f.Picture2.Top + f.Picture1.Top + Cell(cy), monoUp)
    End Sub

    ''' <summary>Lays the block of palette button b on cell (cx, cy) by selecting the cell and clicking the button.</summary>
    Private Shared Sub Lay(ByVal f As main, ByVal b As Button, ByVal cx As Integer, ByVal cy As Integer)
        ' The click selects the cell the button then fills; PaletteClickPastesAndNopLaysAChain
        ' shows the cell ends up unselected ("1/0/1 sel").
        Click(f, cx, cy)
        b.PerformClick()
        Ui.Pump(10)
    End Sub

    ''' <summary>Type/yes/no of each cell (x, y) given, then the selected cells.</summary>
    Private Shared Function Cells(ByVal ParamArray xy() As Integer) As String
        Dim s As String = ""
        ' Each pair of xy is one (x, y); one block of type 1 at a selected (3,3) gives "1/0/1 sel
        ' 3,3".
        For i As Integer = 0 To xy.Length - 1 Step 2
            s &= Module1.iType(xy(i), xy(i + 1)) & "/" & Module1.iYes(xy(i), xy(i + 1)) & "/" & Module1.iNo(xy(i), xy(i + 1)) & " "
        Next
        s &= "sel"
        ' Y is the outer loop, so selected cells are listed row by row: (2,1) comes before (1,3).
        For y As Integer = 0 To 19
            For x As Integer = 0 To 19
                If Module1.iSel(x, y) <> 0 Then s &= " " & x & "," & y
            Next
        Next
        Return s
    End Function

    Private Shared Sub CloseDiscarding(ByVal f As main)
        ' Queues No for the question about unsaved edits that closing may raise, so closing drops
        ' them.
        Ui.AnswerBox(DialogResult.No)
        f.Close()
    End Sub

    <Fact>
    Sub PaletteDragLaysBlockWithDefaultExits()
        Dim laid As String = Nothing, asked As String = Nothing, kept As String = Nothing, outside As String = Nothing, upLeft As String = Nothing
        Ui.Run(Sub()
                   Dim f As main = Start()
                   ' Released with Y = -1 as Mono reports it, the block still lands on (0,2) and
                   ' is selected, with yes 0 and no 1.
                   DragPalette(f, f.Button7, 0, 2, True)
                   upLeft = Cells(0, 2)
                   ' Clicking an empty cell clears the selection, so the next check sees only the
                   ' new block.
                   Click(f, 0, 0)
                   DragPalette(f, f.Button5, 2, 1)
                   laid = Cells(2, 1)
                   Ui.AnswerBox(DialogResult.No, Sub(s) asked = s)
                   ' Dropping onto the occupied (2,1) asks String2; No keeps the type 5 block.
                   DragPalette(f, f.Button2, 2, 1)
                   kept = Cells(2, 1)
                   ' A drop 20 pixels below the view lays nothing and leaves the selection at
                   ' (2,1).
                   DragPalette(f.Button2, f.Picture2.Left + 5, f.Picture2.Bottom + 20)
                   outside = Cells()
                   CloseDiscarding(f)
               End Sub)
        Assert.Equal("6/0/1 sel 0,2", upLeft)
        Assert.Equal("5/0/1 sel 2,1", laid)
        Assert.Equal(Res.GetString("String2"), asked)
        Assert.Equal("5/0/1 sel 2,1", kept)
        Assert.Equal("sel 2,1", outside)
    End Sub

    <Fact>
    Sub PaletteClickPastesAndNopLaysAChain()
        Dim one As String = Nothing, chain As String = Nothing
        Ui.Run(Sub()
                   Dim f As main = Start()
                   Lay(f, f.Button1, 3, 3)
                   one = Cells(3, 3)
                   ' A rubber band over columns 1 to 3 of row 5; the Nop button then fills every
                   ' selected cell and leaves (4,5) empty.
                   Drag(f, 1, 5, 3, 5)
                   f.Button2.PerformClick()
                   chain = Cells(1, 5, 2, 5, 3, 5, 4, 5)
                   CloseDiscarding(f)
               End Sub)
        Assert.Equal("1/0/1 sel", one)
        Assert.Equal("2/0/1 2/0/1 2/0/1 0/0/0 sel", chain)
    End Sub

    <Fact>
    Sub SelectAndMoveBlocks()
        Dim ctrl, moved, undone, offAsked, offBack, overAsked, overBack As String
        Ui.Run(Sub()
                   Dim f As main = Start()
                   Lay(f, f.Button1, 1, 1)
                   Lay(f, f.Button3, 2, 1)
                   Lay(f, f.Button2, 5, 3)
                   Click(f, 1, 1)
                   ' Ctrl is held only for the second click, so (2,1) joins the selection instead
                   ' of replacing it.
                   Hold(MouseButtons.None, True)
                   Click(f, 2, 1)
                   Hold(MouseButtons.None, False)
                   ctrl = Cells()
                   ' Dragging one selected block down two rows moves both selected blocks by the
                   ' same offset, and the selection follows them.
                   Drag(f, 1, 1, 1, 3)
                   moved = Cells(1, 1, 1, 3, 2, 3)
                   Key(f, Keys.Control Or Keys.Z)
                   undone = Cells(1, 1, 2, 1, 1, 3)
                   Drag(f, 1, 1, 1, 3)
                   Ui.AnswerBox(DialogResult.No, Sub(s) offAsked = s)
                   ' Two columns left would put (1,3) at column -1, off the grid; String1 is asked
                   ' and No leaves both blocks in place.
                   Drag(f, 2, 3, 0, 3)
                   offBack = Cells(1, 3, 2, 3, 0, 3)
                   Ui.AnswerBox(DialogResult.No, Sub(s) overAsked = s)
                   ' Three columns right would put (2,3) onto (5,3), which holds the Nop block
                   ' laid earlier; String2 is asked and No keeps everything.
                   Drag(f, 1, 3, 4, 3)
                   overBack = Cells(1, 3, 2, 3, 4, 3, 5, 3)
                   CloseDiscarding(f)
               End Sub)
        Assert.Equal("sel 1,1 2,1", ctrl)
        Assert.Equal("0/0/0 1/0/1 3/0/1 sel 1,3 2,3", moved)
        Assert.Equal("1/0/1 3/0/1 0/0/0 sel 1,1 2,1", undone)
        Assert.Equal(Res.GetString("String1"), offAsked)
        Assert.Equal("1/0/1 3/0/1 0/0/0 sel 1,3 2,3", offBack)
        Assert.Equal(Res.GetString("String2"), overAsked)
        Assert.Equal("1/0/1 3/0/1 0/0/0 2/1/2 sel 1,3 2,3", overBack)
    End Sub

    <Fact>
    Sub RightDragLinksNeighbours()
        Dim linked As String = Nothing
        Ui.Run(Sub()
                   Dim f As main = Start()
                   Lay(f, f.Button1, 1, 1)
                   Mouse(f.Picture1, "Move", MouseButtons.None, Cell(1), Cell(1))
                   ' Right is recorded in the driver's state as well as in the events, and it is
                   ' released before the Up.
                   Hold(MouseButtons.Right, False)
                   Mouse(f.Picture1, "Down", MouseButtons.Right, Cell(1), Cell(1))
                   Mouse(f.Picture1, "Move", MouseButtons.Right, Cell(1), Cell(2))
                   Mouse(f.Picture1, "Move", MouseButtons.Right, Cell(2), Cell(2))
                   Hold(MouseButtons.None, False)
                   Mouse(f.Picture1, "Up", MouseButtons.Right, Cell(2), Cell(2))
                   linked = Cells(1, 1, 1, 2, 2, 2)
                   CloseDiscarding(f)
               End Sub)
        ' The path leaves (1,1) with yes 1 and no 2 and puts a type 2 block with yes 0 and no 0 at
        ' (1,2); (2,2) stays empty.
        Assert.Equal("1/1/2 2/0/0 0/0/0 sel", linked)
    End Sub

    <Fact>
    Sub CutCopyPasteDeleteAndUndo()
        Dim none45, pasted, undone, off47, offKept, cut, deleted, many46 As String
        Ui.Run(Sub()
                   Dim f As main = Start()
                   Ui.AnswerBox(DialogResult.OK, Sub(s) none45 = s)
                   ' Cut with nothing selected shows String45.
                   Key(f, Keys.Control Or Keys.X)
                   Lay(f, f.Button1, 1, 1)
                   Lay(f, f.Button3, 2, 1)
                   Drag(f, 1, 1, 2, 1)
                   Key(f, Keys.Control Or Keys.C)
                   Click(f, 5, 3)
                   ' The copies go to (5,3) and (6,3) and become the selection; the originals
                   ' stay.
                   f.ButtonPaste.PerformClick()
                   pasted = Cells(1, 1, 2, 1, 5, 3, 6, 3)
                   Key(f, Keys.Control Or Keys.Z)
                   undone = Cells(5, 3, 6, 3)
                   ' Column 19 is the last of 20, and the two-block clip would need column 20, so
                   ' paste shows String47 and (19,4) stays empty.
                   Click(f, 19, 4)
                   Ui.AnswerBox(DialogResult.No, Sub(s) off47 = s)
                   Key(f, Keys.Control Or Keys.V)
                   offKept = Cells(19, 4)
                   Drag(f, 1, 1, 2, 1)
                   ' Cutting clears both source cells; the later paste at (7,7) restores the
                   ' blocks there.
                   f.ButtonCut.PerformClick()
                   Click(f, 7, 7)
                   Key(f, Keys.Control Or Keys.V)
                   cut = Cells(1, 1, 2, 1, 7, 7, 8, 7)
                   ' Delete empties the selected cells.
                   Key(f, Keys.Delete)
                   deleted = Cells(7, 7, 8, 7)
                   Drag(f, 1, 1, 2, 1)
                   Ui.AnswerBox(DialogResult.OK, Sub(s) many46 = s)
                   ' With two cells selected, paste shows String46.
                   f.ButtonPaste.PerformClick()
                   CloseDiscarding(f)
               End Sub)
        Assert.Equal(Res.GetString("String45"), none45)
        Assert.Equal("1/0/1 3/0/1 1/0/1 3/0/1 sel 5,3 6,3", pasted)
        Assert.Equal("0/0/0 0/0/0 sel", undone)
        Assert.Equal(Res.GetString("String47"), off47)
        Assert.Equal("0/0/0 sel", offKept)
        Assert.Equal("0/0/0 0/0/0 1/0/1 3/0/1 sel 7,7 8,7", cut)
        Assert.Equal("0/0/0 0/0/0 sel", deleted)
        Assert.Equal(Res.GetString("String46"), many46)
    End Sub

    <Fact>
    Sub FileMenuSavesOpensAndAsksBeforeDroppingEdits()
        ' A fresh folder for each run, so no file left from an earlier run is read.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "pblock_files")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Dim prog As String = Path.Combine(dir, "prog.blo")
        Dim newer As String = Path.Combine(dir, "newer.blo")
        ' The header is two numbers; "99,0" is refused below, while "0,15" in the older file
        ' opens, and files this program saves start "1,0".
        File.WriteAllText(newer, "99,0" & vbCrLf & "3,3,1,0,1,0,0" & vbCrLf)
        Dim gone As String = Path.Combine(dir, "gone")
        Dim older As String = Path.Combine(dir, "older.blo")
        File.WriteAllText(older, "0,15" & vbCrLf & "3,3,1,0,1,0,0" & vbCrLf)
        Dim start, edited, saved, newAsked, reopened, refused, olderRefused, olderOpened, closeAsked, unsaved As String
        Dim stillOpen As Boolean
        Ui.Run(Sub()
                   Dim f As main = EditTests.Start()
                   start = f.Text
                   Lay(f, f.Button5, 2, 3)
                   edited = f.Text
                   ' Queues the file name for the file dialog the menu opens next.
                   Ui.AnswerFile(prog)
                   f.mnu_save.PerformClick()
                   saved = f.Text
                   Lay(f, f.Button1, 4, 4)
                   Ui.AnswerBox(DialogResult.No, Sub(s) newAsked = s)
                   ' New with unsaved edits asks String3; No discards them.
                   f.mnu_new.PerformClick()
                   Ui.AnswerFile(prog)
                   f.mnu_open.PerformClick()
                   reopened = f.Text & " " & Cells(2, 3, 4, 4)
                   Ui.AnswerBox(DialogResult.OK, Sub(s) refused = s)
                   Ui.AnswerFile(newer)
                   ' Refusing the newer file shows String4, the program name and String5, resets
                   ' the title and leaves the grid empty.
                   f.mnu_open.PerformClick()
                   refused &= " " & f.Text & " " & Cells(2, 3, 3, 3)
                   ' The returned timer is stopped after the open, so an answer this file never
                   ' needs cannot reach a later box.
                   Dim pending As Windows.Forms.Timer = Ui.AnswerBox(DialogResult.OK, Sub(s) olderRefused = s)
                   Ui.AnswerFile(older)
                   f.mnu_open.PerformClick()
                   pending.Stop()
                   olderOpened = f.Text & " " & Cells(3, 3)
                   Lay(f, f.Button1, 4, 4)
                   Ui.AnswerBox(DialogResult.Cancel, Sub(s) closeAsked = s)
                   ' Cancel on the close question keeps the window open.
                   f.mnu_end.PerformClick()
                   stillOpen = f.Visible
                   ' Saved into a folder that then goes, as with a drive taken out.
                   Directory.CreateDirectory(gone)
                   Ui.AnswerFile(Path.Combine(gone, "gone.blo"))
                   f.mnu_save_as.PerformClick()
                   Directory.Delete(gone, True)
                   ' Saving into the removed folder fails with the message asserted below, and the
                   ' title keeps the file name.
                   pending = Ui.AnswerBox(DialogResult.OK, Sub(s) unsaved = s)
                   f.mnu_save.PerformClick()
                   pending.Stop()
                   unsaved &= " " & f.Text
                   CloseDiscarding(f)
               End Sub)
        Assert.StartsWith("pblock Ver.1", start)
        Assert.False(start.EndsWith(" *"))
        Assert.Equal(start & " *", edited)
        Assert.Equal("prog.blo - " & start, saved)
        Dim lines() As String = File.ReadAllLines(prog)
        ' One header line plus one line for each of the 20 by 20 cells: 1 + 400 = 401.
        Assert.Equal(401, lines.Length)
        Assert.Equal("1,0", lines(0))
        Assert.Equal("2,3,5,0,1,0,0", lines(1 + 3 * 20 + 2))
        Assert.Equal(Res.GetString("String3"), newAsked)
        Assert.Equal("prog.blo - " & start & " 5/0/1 0/0/0 sel", reopened)
        Assert.Equal(Res.GetString("String4") & "pblock" & Res.GetString("String5") & " " & start & " 0/0/0 0/0/0 sel", refused)
        ' A file of an older version whose minor number has two digits opens.
        Assert.Null(olderRefused)
        Assert.Equal("older.blo - " & start & " 1/0/1 sel", olderOpened)
        Assert.Equal(Res.GetString("String3"), closeAsked)
        Assert.True(stillOpen)
        Assert.Equal("ブロックを保存できませんでした。 gone.blo - " & start, unsaved)
    End Sub

    <Fact>
    Sub BodyTypeLineColourAndPowersAreKept()
        Dim width As Integer
        Dim hidden, shown4 As Boolean
        Dim laid As String = Nothing, ini As String = Nothing, again As String = Nothing
        Ui.Run(Sub()
                   Dim f As main = Start()
                   ' Body type 5 gives a drawing width of 1301, 65 pixels for each of the 20
                   ' columns plus one, and it hides buttons 12 and 6.
                   f.ComboBoxType.SelectedIndex = 5
                   width = f.Picture1.Width
                   hidden = f.Button12.Visible Or f.Button6.Visible Or Not f.Button5.Visible
                   DragPalette(f, f.Button2, 2, 2)
                   laid = Cells(2, 2)
                   ' Type 4 shows the analog sensor button that type 5 hid.
                   f.ComboBoxType.SelectedIndex = 4
                   shown4 = f.Button6.Visible
                   f.RadioButton_Black.PerformClick()
                   f.NumericUpDown_RUN_PWM_L.Value = 45
                   CloseDiscarding(f)
                   ' Read after closing, because closing writes the ini.
                   ini = File.ReadAllText(Ui.IniPath()).Trim()
                   f = Ui.StartMain()
                   again = f.ComboBoxType.SelectedIndex & " " & f.Button6.Visible & " " & f.RadioButton_Black.Checked & " " & f.NumericUpDown_RUN_PWM_L.Text
                   f.Close()
               End Sub)
        Assert.Equal(65 * 20 + 1, width)
        Assert.False(hidden)
        Assert.Equal("2/1/0 sel 2,2", laid)
        Assert.True(shown4)
        ' Quoted values in WriteIni's order: power 45 third, the black line fourth as "1" and body
        ' type 4 ninth.
        Assert.Equal("""COM1"",""30"",""45"",""1"",""0"",""1"",""1.50"",""2.00"",""4"",""512""", ini)
        Assert.Equal("4 True True 45", again)
    End Sub

    <Fact>
    Sub ScrollingAndStatusBar()
        Dim bar, wheel, sideways, auto, expBar, expWheel, expSideways As Integer
        Dim status As String = Nothing
        Ui.Run(Sub()
                   Dim f As main = Start()
                   Dim overW As Integer = f.Picture1.Width - f.Picture2.Width
                   f.HScroll1.Value = 500
                   Ui.Raise(f.HScroll1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbTrack, 500))
                   ' The bar's 0 to 1000 range spreads over the width hidden beyond the view: at
                   ' 500, Left is minus half of overW.
                   bar = f.Picture1.Left : expBar = CInt(-overW * 500 / 1000)
                   Ui.Raise(f.Picture1, "OnMouseEnter", EventArgs.Empty)
                   Mouse(f.Picture1, "Wheel", MouseButtons.None, Cell(3), Cell(2), -120)
                   ' One notch down (-120) moves the view 24 of the 1000 steps vertically.
                   wheel = f.Picture1.Top : expWheel = CInt(-(f.Picture1.Height - f.Picture2.Height) * 24 / 1000)
                   ' With Space held the wheel scrolls sideways instead, taking the bar from 500
                   ' to 524.
                   Key(f, Keys.Space)
                   Mouse(f.Picture1, "Wheel", MouseButtons.None, Cell(3), Cell(2), -120)
                   Ui.Raise(f, "OnKeyUp", New KeyEventArgs(Keys.Space))
                   sideways = f.Picture1.Left : expSideways = CInt(-overW * 524 / 1000)
                   ' The status bar shows the grid cell under the pointer, (8,2), even while the
                   ' view is scrolled.
                   Mouse(f.Picture1, "Move", MouseButtons.None, Cell(8), Cell(2))
                   status = f.ToolStripStatusLabel1.Text
                   ' A rubber band dragged past the right edge of the view scrolls it on.
                   Mouse(f.Picture1, "Down", MouseButtons.Left, Cell(8), Cell(2))
                   ' A point 10 pixels past the view's right edge, in Picture1's coordinates; the
                   ' bar moves on from 524 to 544.
                   Mouse(f.Picture1, "Move", MouseButtons.Left, f.Picture2.Width - f.Picture1.Left + 10, Cell(2))
                   auto = f.HScroll1.Value
                   Mouse(f.Picture1, "Up", MouseButtons.Left, f.Picture2.Width - f.Picture1.Left + 10, Cell(2))
                   f.Close()
               End Sub)
        Assert.Equal(expBar, bar)
        Assert.Equal(expWheel, wheel)
        Assert.Equal(expSideways, sideways)
        Assert.Equal("X=8 Y=2", status)
        Assert.Equal(544, auto)
    End Sub
End Class
