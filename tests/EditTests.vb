Imports System.Reflection

' The main window's editing and file jobs, driven through the mouse, key and menu events a user raises.
Public Class EditTests
    Private Shared ReadOnly Res As Resources.ResourceManager = pblock.My.Resources.ResourceManager

    ''' <summary>Raises a mouse event (Down, Move, Up, Wheel) on c at (x, y) in c's own coordinates.</summary>
    Private Shared Sub Mouse(ByVal c As Control, ByVal what As String, ByVal b As MouseButtons, ByVal x As Integer, ByVal y As Integer, Optional ByVal delta As Integer = 0)
        GetType(Control).GetMethod("OnMouse" & what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {New MouseEventArgs(b, 1, x, y, delta)})
        Ui.Pump(10)
    End Sub

    Private Shared Sub Key(ByVal f As Form, ByVal k As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {New KeyEventArgs(k)})
        Ui.Pump(10)
    End Sub

    ''' <summary>The centre of grid cell c on Picture1.</summary>
    Private Shared Function Cell(ByVal c As Integer) As Integer
        Return Module1.DefArrowSizeX + (Module1.DefBlockSizeX + Module1.DefArrowSizeX) * c + Module1.DefBlockSizeX \ 2
    End Function

    ''' <summary>Clicks grid cell (cx, cy) with the left button.</summary>
    Private Shared Sub Click(ByVal f As main_Renamed, ByVal cx As Integer, ByVal cy As Integer)
        Mouse(f.Picture1, "Move", MouseButtons.None, Cell(cx), Cell(cy))
        Mouse(f.Picture1, "Down", MouseButtons.Left, Cell(cx), Cell(cy))
        Mouse(f.Picture1, "Up", MouseButtons.Left, Cell(cx), Cell(cy))
    End Sub

    ''' <summary>Drags palette button b onto grid cell (cx, cy), or to a form point when cx is -1.</summary>
    Private Shared Sub DragPalette(ByVal f As main_Renamed, ByVal b As Button, ByVal cx As Integer, ByVal cy As Integer, Optional ByVal formX As Integer = 0, Optional ByVal formY As Integer = 0)
        If cx <> -1 Then
            formX = f.Picture2.Left + f.Picture1.Left + Cell(cx)
            formY = f.Picture2.Top + f.Picture1.Top + Cell(cy)
        End If
        Mouse(b, "Down", MouseButtons.Left, 10, 10)
        Mouse(b, "Move", MouseButtons.Left, 30, 30)
        Mouse(b, "Move", MouseButtons.Left, formX - b.Left, formY - b.Top)
        Mouse(b, "Up", MouseButtons.Left, formX - b.Left, formY - b.Top)
    End Sub

    Private Shared Function Selected() As String
        Dim s As String = ""
        For y As Integer = 0 To 19
            For x As Integer = 0 To 19
                If Module1.iSel(x, y) <> 0 Then s &= x & "," & y & " "
            Next
        Next
        Return s.Trim()
    End Function

    <Fact>
    Sub PaletteDragLaysBlockWithDefaultExits()
        Dim asked As String = Nothing
        Dim t, yes, no, t2 As Integer
        Dim sel, after As String
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "1", "512")
                   Dim f As main_Renamed = Ui.StartMain()
                   Click(f, 0, 0)
                   DragPalette(f, f.Button5, 2, 1)
                   t = Module1.iType(2, 1) : yes = Module1.iYes(2, 1) : no = Module1.NoTargets(2, 1)
                   sel = Selected()
                   ' An occupied cell asks first; No keeps the block there.
                   Ui.AnswerBox(DialogResult.No, Sub(s) asked = s)
                   DragPalette(f, f.Button2, 2, 1)
                   t2 = Module1.iType(2, 1)
                   ' A release outside the grid view places nothing.
                   DragPalette(f, f.Button2, -1, 0, f.Picture2.Left + 5, f.Picture2.Bottom + 20)
                   after = Selected()
                   Ui.AnswerBox(DialogResult.No)
                   f.Close()
               End Sub)
        Assert.Equal(5, t)
        Assert.Equal(0, yes)
        Assert.Equal(1, no)
        Assert.Equal("2,1", sel)
        Assert.Equal(Res.GetString("String2"), asked)
        Assert.Equal(5, t2)
        Assert.Equal("2,1", after)
    End Sub

    ''' <summary>Holds mouse buttons and the Ctrl key down as the X11 driver records them for Control.MouseButtons and ModifierKeys.</summary>
    Private Shared Sub Hold(ByVal b As MouseButtons, ByVal ctrl As Boolean)
        Dim x11 As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11")
        x11.GetField("MouseState", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, b)
        Dim kb As Object = x11.GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        CType(kb.GetType().GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(kb), Byte())(&H11) = If(ctrl, CByte(&H80), CByte(0))
    End Sub

    ''' <summary>Answers the next file dialog as a user does: types the file name and presses Open or Save.</summary>
    Private Shared Sub AnswerFile(ByVal path As String)
        Dim tm As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each d As Form In Application.OpenForms
                                    If d.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" AndAlso d.Visible Then
                                        tm.Stop()
                                        For Each c As Control In d.Controls
                                            If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = path
                                        Next
                                        For Each c As Control In d.Controls
                                            If c.Text = "Open" OrElse c.Text = "Save" Then CType(c, Button).PerformClick()
                                        Next
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>Lays the block of palette button b on cell (cx, cy) by selecting the cell and clicking the button.</summary>
    Private Shared Sub Lay(ByVal f As main_Renamed, ByVal b As Button, ByVal cx As Integer, ByVal cy As Integer)
        Click(f, cx, cy)
        b.PerformClick()
        Ui.Pump(10)
    End Sub

    ''' <summary>Drags with the left button on the grid from cell (x1, y1) to cell (x2, y2).</summary>
    Private Shared Sub Drag(ByVal f As main_Renamed, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Mouse(f.Picture1, "Move", MouseButtons.None, Cell(x1), Cell(y1))
        Mouse(f.Picture1, "Down", MouseButtons.Left, Cell(x1), Cell(y1))
        Mouse(f.Picture1, "Move", MouseButtons.Left, Cell(x2), Cell(y2))
        Mouse(f.Picture1, "Move", MouseButtons.Left, Cell(x2) + 6, Cell(y2))
        Mouse(f.Picture1, "Up", MouseButtons.Left, Cell(x2) + 6, Cell(y2))
    End Sub

    Private Shared Function Cells(ByVal ParamArray xy() As Integer) As String
        Dim s As String = ""
        For i As Integer = 0 To xy.Length - 1 Step 2
            s &= Module1.iType(xy(i), xy(i + 1)) & "/" & Module1.iYes(xy(i), xy(i + 1)) & "/" & Module1.NoTargets(xy(i), xy(i + 1)) & " "
        Next
        Return s.Trim()
    End Function

    <Fact>
    Sub PaletteClickPastesAndNopLaysAChain()
        Dim one, chain As String
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "1", "512")
                   Dim f As main_Renamed = Ui.StartMain()
                   Lay(f, f.Button1, 3, 3)
                   one = Cells(3, 3)
                   ' A rubber band over three cells, then the Nop button.
                   Drag(f, 1, 5, 3, 5)
                   f.Button2.PerformClick()
                   chain = Cells(1, 5, 2, 5, 3, 5, 4, 5)
                   Ui.AnswerBox(DialogResult.No)
                   f.Close()
               End Sub)
        Assert.Equal("1/0/1", one)
        Assert.Equal("2/0/1 2/0/1 2/0/1 0/0/0", chain)
    End Sub

    <Fact>
    Sub SelectAndMoveBlocks()
        Dim ctrlSel, moved, undone, offAsked, offBack, overAsked, overBack As String
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "1", "512")
                   Dim f As main_Renamed = Ui.StartMain()
                   Lay(f, f.Button1, 1, 1)
                   Lay(f, f.Button3, 2, 1)
                   Lay(f, f.Button2, 5, 3)
                   Click(f, 1, 1)
                   Hold(MouseButtons.None, True)
                   Click(f, 2, 1)
                   Hold(MouseButtons.None, False)
                   ctrlSel = Selected()
                   Drag(f, 1, 1, 1, 3)
                   moved = Cells(1, 1, 1, 3, 2, 3)
                   Key(f, Keys.Control Or Keys.Z)
                   undone = Cells(1, 1, 2, 1, 1, 3)
                   Drag(f, 1, 1, 1, 3)
                   Ui.AnswerBox(DialogResult.No, Sub(s) offAsked = s)
                   Drag(f, 2, 3, 0, 3)
                   offBack = Cells(1, 3, 2, 3, 0, 3)
                   Ui.AnswerBox(DialogResult.No, Sub(s) overAsked = s)
                   Drag(f, 1, 3, 4, 3)
                   overBack = Cells(1, 3, 2, 3, 4, 3, 5, 3)
                   Ui.AnswerBox(DialogResult.No)
                   f.Close()
               End Sub)
        Assert.Equal("1,1 2,1", ctrlSel)
        Assert.Equal("0/0/0 1/0/1 3/0/1", moved)
        Assert.Equal("1/0/1 3/0/1 0/0/0", undone)
        Assert.Equal(Res.GetString("String1"), offAsked)
        Assert.Equal("1/0/1 3/0/1 0/0/0", offBack)
        Assert.Equal(Res.GetString("String2"), overAsked)
        Assert.Equal("1/0/1 3/0/1 0/0/0 2/1/2", overBack)
    End Sub

    <Fact>
    Sub RightDragLinksNeighbours()
        Dim linked As String
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "1", "512")
                   Dim f As main_Renamed = Ui.StartMain()
                   Lay(f, f.Button1, 1, 1)
                   Mouse(f.Picture1, "Move", MouseButtons.None, Cell(1), Cell(1))
                   Hold(MouseButtons.Right, False)
                   Mouse(f.Picture1, "Down", MouseButtons.Right, Cell(1), Cell(1))
                   Mouse(f.Picture1, "Move", MouseButtons.Right, Cell(1), Cell(2))
                   Mouse(f.Picture1, "Move", MouseButtons.Right, Cell(2), Cell(2))
                   Hold(MouseButtons.None, False)
                   Mouse(f.Picture1, "Up", MouseButtons.Right, Cell(2), Cell(2))
                   linked = Cells(1, 1, 1, 2, 2, 2)
                   Ui.AnswerBox(DialogResult.No)
                   f.Close()
               End Sub)
        Assert.Equal("1/1/2 2/0/0 0/0/0", linked)
    End Sub

    <Fact>
    Sub CutCopyPasteDeleteAndUndo()
        Dim none45, pasted, undone, off47, offKept, cut, deleted, many46 As String
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "1", "512")
                   Dim f As main_Renamed = Ui.StartMain()
                   Ui.AnswerBox(DialogResult.OK, Sub(s) none45 = s)
                   Key(f, Keys.Control Or Keys.X)
                   Lay(f, f.Button1, 1, 1)
                   Lay(f, f.Button3, 2, 1)
                   Drag(f, 1, 1, 2, 1)
                   Key(f, Keys.Control Or Keys.C)
                   Click(f, 5, 3)
                   f.ButtonPaste.PerformClick()
                   pasted = Cells(1, 1, 2, 1, 5, 3, 6, 3)
                   Key(f, Keys.Control Or Keys.Z)
                   undone = Cells(5, 3, 6, 3)
                   Click(f, 19, 4)
                   Ui.AnswerBox(DialogResult.No, Sub(s) off47 = s)
                   Key(f, Keys.Control Or Keys.V)
                   offKept = Cells(19, 4)
                   Drag(f, 1, 1, 2, 1)
                   f.ButtonCut.PerformClick()
                   Click(f, 7, 7)
                   Key(f, Keys.Control Or Keys.V)
                   cut = Cells(1, 1, 2, 1, 7, 7, 8, 7) & " " & Selected()
                   Key(f, Keys.Delete)
                   deleted = Cells(7, 7, 8, 7)
                   Drag(f, 1, 1, 2, 1)
                   Ui.AnswerBox(DialogResult.OK, Sub(s) many46 = s)
                   f.ButtonPaste.PerformClick()
                   Ui.AnswerBox(DialogResult.No)
                   f.Close()
               End Sub)
        Assert.Equal(Res.GetString("String45"), none45)
        Assert.Equal("1/0/1 3/0/1 1/0/1 3/0/1", pasted)
        Assert.Equal("0/0/0 0/0/0", undone)
        Assert.Equal(Res.GetString("String47"), off47)
        Assert.Equal("0/0/0", offKept)
        Assert.Equal("0/0/0 0/0/0 1/0/1 3/0/1 7,7 8,7", cut)
        Assert.Equal("0/0/0 0/0/0", deleted)
        Assert.Equal(Res.GetString("String46"), many46)
    End Sub

    <Fact>
    Sub FileMenuSavesOpensAndAsksBeforeDroppingEdits()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "pblock_files")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Dim prog As String = Path.Combine(dir, "prog.blo")
        Dim newer As String = Path.Combine(dir, "newer.blo")
        File.WriteAllText(newer, "99,0" & vbCrLf & "3,3,1,0,1,0,0" & vbCrLf)
        Dim start, edited, saved, newAsked, reopened, refused, closeAsked As String
        Dim stillOpen As Boolean
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "1", "512")
                   Dim f As main_Renamed = Ui.StartMain()
                   start = f.Text
                   Lay(f, f.Button5, 2, 3)
                   edited = f.Text
                   AnswerFile(prog)
                   f.mnu_save.PerformClick()
                   saved = f.Text
                   Lay(f, f.Button1, 4, 4)
                   Ui.AnswerBox(DialogResult.No, Sub(s) newAsked = s)
                   f.mnu_new.PerformClick()
                   AnswerFile(prog)
                   f.mnu_open.PerformClick()
                   reopened = f.Text & " " & Cells(2, 3, 4, 4)
                   Ui.AnswerBox(DialogResult.OK, Sub(s) refused = s)
                   AnswerFile(newer)
                   f.mnu_open.PerformClick()
                   refused &= " " & f.Text & " " & Cells(2, 3, 3, 3)
                   Lay(f, f.Button1, 4, 4)
                   Ui.AnswerBox(DialogResult.Cancel, Sub(s) closeAsked = s)
                   f.mnu_end.PerformClick()
                   stillOpen = f.Visible
                   Ui.AnswerBox(DialogResult.No)
                   f.Close()
               End Sub)
        Dim title As String = "pblock Ver." & GetType(main_Renamed).Assembly.GetName().Version.Major
        Assert.StartsWith(title, start)
        Assert.False(start.EndsWith(" *"))
        Assert.Equal(start & " *", edited)
        Assert.Equal("prog.blo - " & start, saved)
        Dim lines() As String = File.ReadAllLines(prog)
        Assert.Equal(401, lines.Length)
        Assert.Equal("2,3,5,0,1,0,0", lines(1 + 3 * 20 + 2))
        Assert.Equal(Res.GetString("String3"), newAsked)
        Assert.Equal("prog.blo - " & start & " 5/0/1 0/0/0", reopened)
        Assert.Equal(Res.GetString("String4") & "pblock" & Res.GetString("String5") & " " & start & " 0/0/0 0/0/0", refused)
        Assert.Equal(Res.GetString("String3"), closeAsked)
        Assert.True(stillOpen)
    End Sub

    <Fact>
    Sub BodyTypeLineColourAndPowersAreKept()
        Dim width As Integer
        Dim hidden, shown4 As Boolean
        Dim laid, ini As String
        Dim again As String
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "1", "512")
                   Dim f As main_Renamed = Ui.StartMain()
                   f.ComboBoxType.SelectedIndex = 5
                   Ui.Pump(50)
                   width = f.Picture1.Width
                   hidden = f.Button12.Visible Or f.Button6.Visible Or Not f.Button5.Visible
                   DragPalette(f, f.Button2, 2, 2)
                   laid = Cells(2, 2)
                   ' Body type 4 shows the analog sensor button again, whatever the type before it hid.
                   f.ComboBoxType.SelectedIndex = 4
                   shown4 = f.Button6.Visible
                   f.RadioButton_Black.PerformClick()
                   f.NumericUpDown_RUN_PWM_L.Value = 45
                   Ui.AnswerBox(DialogResult.No)
                   f.Close()
                   ini = File.ReadAllText(Ui.IniPath()).Trim()
                   f = Ui.StartMain()
                   again = f.ComboBoxType.SelectedIndex & " " & f.Button6.Visible & " " & f.RadioButton_Black.Checked & " " & f.NumericUpDown_RUN_PWM_L.Text
                   f.Close()
               End Sub)
        Assert.Equal(65 * 20 + 1, width)
        Assert.False(hidden)
        Assert.Equal("2/1/0", laid)
        Assert.Equal("""COM1"",""30"",""45"",""1"",""0"",""1"",""1.50"",""2.00"",""4"",""512""", ini)
        Assert.Equal("4 True True 45", again)
        Assert.True(shown4)
    End Sub

    <Fact>
    Sub ScrollingAndStatusBar()
        Dim barLeft, wheelTop, spaceLeft, autoValue As Integer
        Dim expLeft, expTop, expSpace As Integer
        Dim status As String
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "1", "512")
                   Dim f As main_Renamed = Ui.StartMain()
                   Dim overW As Integer = f.Picture1.Width - f.Picture2.Width
                   Dim overH As Integer = f.Picture1.Height - f.Picture2.Height
                   f.HScroll1.Value = 500
                   GetType(ScrollBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.HScroll1, New Object() {New ScrollEventArgs(ScrollEventType.ThumbTrack, 500)})
                   barLeft = f.Picture1.Left : expLeft = CInt(-overW * 500 / 1000)
                   GetType(Control).GetMethod("OnMouseEnter", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.Picture1, New Object() {EventArgs.Empty})
                   Mouse(f.Picture1, "Wheel", MouseButtons.None, Cell(3), Cell(2), -120)
                   wheelTop = f.Picture1.Top : expTop = CInt(-overH * 24 / 1000)
                   Key(f, Keys.Space)
                   Mouse(f.Picture1, "Wheel", MouseButtons.None, Cell(3), Cell(2), -120)
                   GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {New KeyEventArgs(Keys.Space)})
                   spaceLeft = f.Picture1.Left : expSpace = CInt(-overW * 524 / 1000)
                   Mouse(f.Picture1, "Move", MouseButtons.None, Cell(8), Cell(2))
                   status = f.ToolStripStatusLabel1.Text
                   ' A rubber band dragged past the right edge of the view scrolls it on.
                   Mouse(f.Picture1, "Down", MouseButtons.Left, Cell(8), Cell(2))
                   Mouse(f.Picture1, "Move", MouseButtons.Left, f.Picture2.Width - f.Picture1.Left + 10, Cell(2))
                   autoValue = f.HScroll1.Value
                   Mouse(f.Picture1, "Up", MouseButtons.Left, f.Picture2.Width - f.Picture1.Left + 10, Cell(2))
                   f.Close()
               End Sub)
        Assert.Equal(expLeft, barLeft)
        Assert.Equal(expTop, wheelTop)
        Assert.Equal(expSpace, spaceLeft)
        Assert.Equal("X=8 Y=2", status)
        Assert.Equal(544, autoValue)
    End Sub
End Class
