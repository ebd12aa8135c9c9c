' Each block's dialog, opened by a double-click on a block of its type, as a user opens it.
Public Class DialogTests
    ''' <summary>Opens the main window with body type body, lays blocks (type, yes, no, data1, data2) in cells (2, 2), (3, 2) ..., double-clicks each in turn, answering its dialog with the next act, and returns the cells afterwards.</summary>
    Private Shared Function Edit(Of T As Form)(ByVal body As String, ByVal blocks As Integer()(), ByVal ParamArray acts As Action(Of T)()) As Integer()()
        ' One five-value row per block; rows are copied from the shared grid only after every
        ' dialog has closed, so each holds what its dialog stored.
        Dim cells(blocks.Length - 1)() As Integer
        Ui.Run(Sub()
                   ' The ninth value is the body type, which the sensor, motor, servo and analog
                   ' tests set to "1", "2" or "3"; the rest match the other tests' settings.
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", body, "512")
                   Dim f As main = Ui.StartMain()
                   For i As Integer = 0 To blocks.Length - 1
                       ' Block i goes to column 2 + i of row 2, written straight into the module's
                       ' grid arrays before any dialog opens.
                       iType(2 + i, 2) = blocks(i)(0) : iYes(2 + i, 2) = blocks(i)(1) : iNo(2 + i, 2) = blocks(i)(2) : iData1(2 + i, 2) = blocks(i)(3) : iData2(2 + i, 2) = blocks(i)(4)
                   Next
                   For i As Integer = 0 To blocks.Length - 1
                       ' Copied into a local inside the loop so the handler below runs the act for
                       ' this block, not for a later one.
                       Dim act As Action(Of T) = acts(i)
                       ' Registered before the double-click so the handler is already waiting when
                       ' the dialog for this cell is shown.
                       Ui.WhenShown(Of T)(Sub(d)
                                              ' Under a bare Xvfb no window manager activates the dialog, as a desktop does when it opens.
                                              Ui.Raise(d, "OnActivated", EventArgs.Empty)
                                              act(d)
                                          End Sub)
                       ' A point 32 pixels right of and below the top-left of cell (2 + i, 2): the
                       ' first column starts one arrow in and each column adds a block and an
                       ' arrow; rows step the same way.
                       Dim at As New Drawing.Point(DefArrowSizeX + (2 + i) * (DefBlockSizeX + DefArrowSizeX) + 32, DefArrowSizeY + 2 * (DefBlockSizeY + DefArrowSizeY) + 32)
                       ' A move to the same point is raised first, as a real pointer reaches a
                       ' block before double-clicking it.
                       Ui.Raise(f.Picture1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, at.X, at.Y, 0))
                       Ui.Raise(f.Picture1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, at.X, at.Y, 0))
                   Next
                   For i As Integer = 0 To blocks.Length - 1
                       cells(i) = {iType(2 + i, 2), iYes(2 + i, 2), iNo(2 + i, 2), iData1(2 + i, 2), iData2(2 + i, 2)}
                   Next
                   ' Queues No for the question the window may ask about its unsaved edits, so
                   ' closing drops them.
                   Ui.AnswerBox(DialogResult.No)
                   f.Close()
               End Sub)
        Return cells
    End Function

    <Fact>
    Sub StartSetsDirectionOnOkAndCancelKeepsTheCell()
        Dim shown As Integer
        ' The second block starts with yes = 3, so its dialog must show that value and, after
        ' Cancel, leave the cell as it was.
        Dim cells = Edit(Of start)("0", {({1, 0, 1, 0, 0}), ({1, 3, 1, 0, 0})},
            Sub(d)
                d.ComboYes.SelectedIndex = 2
                d.CommandOk.PerformClick()
            End Sub,
            Sub(d)
                shown = d.ComboYes.SelectedIndex
                d.ComboYes.SelectedIndex = 1
                d.CommandCancel.PerformClick()
            End Sub)
        Assert.Equal({1, 2, 1, 0, 0}, cells(0))
        ' The dialog opened with index 3, the stored yes value.
        Assert.Equal(3, shown)
        Assert.Equal({1, 3, 1, 0, 0}, cells(1))
    End Sub

    <Fact>
    Sub NopSetsDirection()
        Dim cells = Edit(Of NopForm)("0", {({2, 0, 1, 0, 0})},
            Sub(d)
                d.ComboYes.SelectedIndex = 1
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({2, 1, 1, 0, 0}, cells(0))
    End Sub

    <Fact>
    Sub LabelSetsLetterAndDirection()
        Dim cells = Edit(Of label)("0", {({3, 0, 1, 0, 0})},
            Sub(d)
                ' The letter index goes to data1 and the direction index to yes, both as chosen.
                d.ComboLabel.SelectedIndex = 5
                d.ComboYes.SelectedIndex = 3
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({3, 3, 1, 5, 0}, cells(0))
    End Sub

    <Fact>
    Sub JumpSetsLetter()
        Dim cells = Edit(Of JumpForm)("0", {({4, 0, 1, 0, 0})},
            Sub(d)
                ' The jump letter index 15 is stored as data1; the exits keep 0 and 1.
                d.ComboLabel.SelectedIndex = 15
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({4, 0, 1, 15, 0}, cells(0))
    End Sub

    <Fact>
    Sub SensorSetsEightBitsAndKeepsExitsThatWouldBeEqual()
        Dim cells = Edit(Of sensor)("1", {({5, 0, 1, 0, 0})},
            Sub(d)
                ' Body type "1" makes input 7's mask box visible.
                Assert.True(d._CheckMask_7.Visible)
                Ui.Raise(d._CheckMask_7, "OnClick", EventArgs.Empty)
                Ui.Raise(d._CheckCompare_0, "OnClick", EventArgs.Empty)
                ' Yes becomes 1, the same as no; the asserted row keeps both at 1.
                d.ComboYes.SelectedIndex = 1
                d.CommandOk.PerformClick()
            End Sub)
        ' Mask bit 7 gives data1 = 1 << 7 = 128 and compare bit 0 gives data2 = 1 << 0 = 1.
        Assert.Equal({5, 0, 1, 128, 1}, cells(0))
    End Sub

    <Fact>
    Sub MotorSetsPowerByTypingAndButtonAndFlag()
        Dim cells = Edit(Of motor)("2", {({6, 0, 0, 0, 0})},
            Sub(d)
                d.TextBox_PWM_L.Text = "-30"
                d.CheckBox1.Checked = True
                Ui.Raise(d.Button_PWM_R_UP, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({6, 0, 0, -29, 2}, cells(0))
    End Sub

    <Fact>
    Sub TimerSetSetsTime()
        Dim cells = Edit(Of timerset)("0", {({7, 0, 0, 0, 0})},
            Sub(d)
                ' The scroll event carries 50 as its new value, and the time stored in data1 is
                ' that same 50.
                Ui.Raise(d.HScroll1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 50))
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({7, 0, 0, 50, 0}, cells(0))
    End Sub

    <Fact>
    Sub TimerCheckSetsTimeComparisonAndExits()
        Dim cells = Edit(Of timercheck)("0", {({8, 0, 1, 0, 0})},
            Sub(d)
                Ui.Raise(d.HScroll1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 120))
                ' The scroll value 120 goes to data1, the comparison index 3 to data2, and yes and
                ' no take their list indices 2 and 3.
                d.ComboCompare.SelectedIndex = 3
                d.ComboYes.SelectedIndex = 2
                d.ComboNo.SelectedIndex = 3
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({8, 2, 3, 120, 3}, cells(0))
    End Sub

    <Fact>
    Sub TimerSleepSetsTimeAndDirection()
        Dim cells = Edit(Of timersleep)("0", {({9, 0, 0, 0, 0})},
            Sub(d)
                Ui.Raise(d.HScroll1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 25))
                d.ComboYes.SelectedIndex = 1
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({9, 1, 0, 25, 0}, cells(0))
    End Sub

    <Fact>
    Sub BeepSetsNote()
        Dim cells = Edit(Of BeepForm)("0", {({10, 0, 0, 0, 0})},
            Sub(d)
                ' The note index 49 is stored in data1 as it stands.
                d.ComboOnnkai.SelectedIndex = 49
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({10, 0, 0, 49, 0}, cells(0))
    End Sub

    <Fact>
    Sub MicroSwitchSetsStateAndExits()
        Dim cells = Edit(Of microsw)("0", {({11, 0, 1, 0, 0})},
            Sub(d)
                ' The state index 1 goes to data1 and yes takes index 2; no keeps 1.
                d.ComboCompare.SelectedIndex = 1
                d.ComboYes.SelectedIndex = 2
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({11, 2, 1, 1, 0}, cells(0))
    End Sub

    <Fact>
    Sub DipSwitchSetsSwitches()
        Dim cells = Edit(Of dipsw)("0", {({12, 0, 1, 0, 0})},
            Sub(d)
                ' Switch box 2 sets data1 = 1 << 2 = 4; no takes index 3.
                Ui.Raise(d._CheckCompare_2, "OnClick", EventArgs.Empty)
                d.ComboNo.SelectedIndex = 3
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({12, 0, 3, 4, 0}, cells(0))
    End Sub

    <Fact>
    Sub ServoClampsTypedAngleAndSteps()
        Dim cells = Edit(Of servo)("3", {({13, 0, 0, 0, 0}), ({13, 0, 0, 10, 0})},
            Sub(d)
                ' 60 lies past the range the dialog keeps, and the first row shows it stored as
                ' 45.
                d.TextBox_Servo.Text = "60"
                d.CommandOk.PerformClick()
            End Sub,
            Sub(d)
                ' One press of the down button lowers the stored 10 to 9.
                Ui.Raise(d.Button_Servo_DOWN, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({13, 0, 0, 45, 0}, cells(0))
        Assert.Equal({13, 0, 0, 9, 0}, cells(1))
    End Sub

    <Fact>
    Sub LedSetsLeds()
        Dim cells = Edit(Of LedEditForm)("0", {({14, 0, 1, 0, 0})},
            Sub(d)
                ' LEDs 1 and 3 set data1 = 2 + 8 = 10.
                Ui.Raise(d._CheckLed_1, "OnClick", EventArgs.Empty)
                Ui.Raise(d._CheckLed_3, "OnClick", EventArgs.Empty)
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({14, 0, 1, 10, 0}, cells(0))
    End Sub

    <Fact>
    Sub AnalogSetsComparisonThresholdAndCondition()
        ' Three analog blocks: a blank one edited in full, one opened and confirmed untouched, and
        ' one where only input 7's threshold changes.
        Dim cells = Edit(Of analog)("1", {({15, 0, 1, 0, 0}), ({15, 0, 1, &H72000000, &H72}), ({15, 0, 1, &H40000000, 0})},
            Sub(d)
                d.ComboCompare7.SelectedIndex = 1
                d.NumericUpDown_Analog7.Value = 60
                d.ComboAllCondition.SelectedIndex = 1
                d.ComboCompare0.SelectedIndex = 2
                d.NumericUpDown_Analog0.Value = 20
                d.CommandOk.PerformClick()
            End Sub,
            Sub(d) d.CommandOk.PerformClick(),
            Sub(d)
                ' Only input 7's threshold changes here; the asserted row shows data2 staying 0.
                d.NumericUpDown_Analog7.Value = 50
                d.CommandOk.PerformClick()
            End Sub)
        Assert.Equal({15, 0, 1, &H5F000000, &H8A}, cells(0))
        ' Thresholds of 100 on inputs 7 and 0 are kept.
        Assert.Equal({15, 0, 1, &H72000000, &H72}, cells(1))
        ' Input 7 keeps its threshold in steps of 4, apart from the any/all bit.
        Assert.Equal({15, 0, 1, &H58000000, 0}, cells(2))
    End Sub

    <Fact>
    Sub AnalogBlockOnTheGridLabelsOnlyTheInputsInUse()
        ' Counts the pixels that differ between the two blocks' label areas.
        Dim differ As Integer
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "1", "512")
                   Dim f As main = Ui.StartMain()
                   ' Input 3 in use with a threshold of 0, beside a block with no input in use.
                   iType(2, 2) = 15 : iData2(2, 2) = &H80000000
                   ' The second analog block has no input in use and serves as the reference
                   ' picture.
                   iType(3, 2) = 15
                   ' Painting into an off-screen bitmap through OnPaint lets the test read the
                   ' pixels back with GetPixel.
                   Using shot As New Drawing.Bitmap(f.Picture1.Width, f.Picture1.Height), g As Drawing.Graphics = Drawing.Graphics.FromImage(shot)
                       Ui.Raise(f.Picture1, "OnPaint", New PaintEventArgs(g, New Drawing.Rectangle(0, 0, shot.Width, shot.Height)))
                       ' The first row's labels of inputs 7 and 5 are blank on both blocks.
                       For dx As Integer = 0 To 29
                           For dy As Integer = 27 To 40
                               ' x spans 30 pixels starting 3 in from column 2's left; adding one
                               ' block and one arrow lands on the same spot of column 3, and dy
                               ' takes rows 27 to 40 of grid row 2.
                               Dim at As Integer = DefArrowSizeX + 2 * (DefBlockSizeX + DefArrowSizeX) + 3 + dx
                               If shot.GetPixel(at, DefArrowSizeY + 2 * (DefBlockSizeY + DefArrowSizeY) + dy) <> shot.GetPixel(at + DefBlockSizeX + DefArrowSizeX, DefArrowSizeY + 2 * (DefBlockSizeY + DefArrowSizeY) + dy) Then differ += 1
                           Next
                       Next
                   End Using
                   ' The grid arrays are module-wide, so these blocks are cleared before closing
                   ' and before other tests run.
                   iType(2, 2) = 0 : iData2(2, 2) = 0 : iType(3, 2) = 0
                   f.Close()
               End Sub)
        Assert.Equal(0, differ)
    End Sub

    <Fact>
    Sub VersionShowsNameAndVersion()
        Dim title As String = "", shown As String = ""
        Ui.Run(Sub()
                   Dim f As main = Ui.StartMain()
                   Ui.WhenShown(Of version)(Sub(d)
                ' Activated by hand, as in Edit, because nothing else activates the dialog under a
                ' bare display.
                Ui.Raise(d, "OnActivated", EventArgs.Empty)
                title = d.Text
                shown = d.LabelApplication.Text
                d.Button1.PerformClick()
            End Sub)
                   ' The menu item opens the version dialog that the handler above reads and
                   ' closes.
                   f.mnu_version.PerformClick()
                   f.Close()
               End Sub)
        Assert.StartsWith("pblock Ver.", title)
        ' The label shows exactly the dialog's title, which starts with the program name and
        ' "Ver.".
        Assert.Equal(title, shown)
    End Sub
End Class
