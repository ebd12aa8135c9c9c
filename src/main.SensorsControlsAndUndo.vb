' Turns sensor and battery packets into status-bar text, keeps editor settings in shared fields as
' their controls change, scrolls the block picture with the mouse wheel, and lays blocks along a
' selected path of grid cells. Each grid cell, indexed 0 to 19 in x and y, is spread over six
' arrays: type, yes exit, no exit, two data values and selection. The undo helpers copy all six
' arrays to snapshot arrays and back. The serial menu commands wait for any receive in progress,
' set iMiconWrite, close the port and reset the status line before handing off, then clear the
' flag.
Imports System.IO

Partial Public Class main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has the same signature as AnalogDataShow, so a packet string can be handed to that method
    ''' through this delegate type.
    ''' </summary>
    Public Delegate Sub DataDelegate(ByVal sdata As String)

    ''' <summary>
    ''' Builds the status-bar text from one packet; sSensor is local and only feeds the text,
    ''' nothing is stored outside except iCommTimeOut.
    ''' </summary>
    Private Sub AnalogDataShow(ByVal sdata As String)
        Dim sVal, sDispVal As String
        Dim sSensor(8) As String
        sDispVal = ""

        ' Only a 21-character packet starting with "A0" is decoded; the layout is eight
        ' two-character sensor fields at offsets 2 to 17 and the voltage digits at 18 to 19.
        If sdata.Length = 21 AndAlso sdata.Substring(0, 2) = "A0" Then

            ' Each accepted packet sets the communication timeout counter back to zero.
            iCommTimeOut = 0

            ' The two voltage digits are read as tenths of a volt: "38" gives iVolt 38 and the
            ' text "3.8V".
            Dim iVolt As Integer = Integer.Parse(sdata.Substring(18, 2))


            ' Readings under 4.5 V get the plain text; 45 or more also appends String88.
            If iVolt < 45 Then
                sDispVal = sDispVal & My.Resources.Resources.String85.ToString() & sdata.Substring(18, 1) & "." & sdata.Substring(19, 1) & "V "
            Else
                sDispVal = sDispVal & My.Resources.Resources.String85.ToString() & sdata.Substring(18, 1) & "." & sdata.Substring(19, 1) & "V " & My.Resources.Resources.String88.ToString()
            End If

            ' The upper four sensors default to "00" and keep it for the body types that report
            ' only four sensors.
            sSensor(7) = "00"
            sSensor(6) = "00"
            sSensor(5) = "00"
            sSensor(4) = "00"

            ' Body types not listed here, such as BODY_TYPE_RACERF, show only the voltage.
            Select Case sBODY_TYPE
                Case BODY_TYPE_MINI, BODY_TYPE_RACER, BODY_TYPE_RACERA
                    sVal = sdata.Substring(10, 1)
                    ' Each sensor field is a tens character and a units character; ":" in the tens
                    ' place stands for 10 and "0" is dropped, so ":0" shows 100, "07" shows 7 and
                    ' "45" shows 45.
                    If sVal = ":" Then sVal = "10"
                    If sVal = "0" Then sVal = ""
                    sSensor(3) = sVal & sdata.Substring(11, 1)
                    sDispVal = sDispVal & My.Resources.Resources.String_LeftEnd.ToString() & "=" & sSensor(3) & "% "
                    sVal = sdata.Substring(12, 1)
                    If sVal = ":" Then sVal = "10"
                    If sVal = "0" Then sVal = ""
                    sSensor(2) = sVal & sdata.Substring(13, 1)
                    sDispVal = sDispVal & My.Resources.Resources.String_LeftSecond.ToString() & "=" & sSensor(2) & "% "
                    sVal = sdata.Substring(14, 1)
                    If sVal = ":" Then sVal = "10"
                    If sVal = "0" Then sVal = ""
                    sSensor(1) = sVal & sdata.Substring(15, 1)
                    sDispVal = sDispVal & My.Resources.Resources.String_RightSecond.ToString() & "=" & sSensor(1) & "% "
                    sVal = sdata.Substring(16, 1)
                    If sVal = ":" Then sVal = "10"
                    If sVal = "0" Then sVal = ""
                    sSensor(0) = sVal & sdata.Substring(17, 1)
                    sDispVal = sDispVal & My.Resources.Resources.String_RightEnd.ToString() & "=" & sSensor(0) & "% "

                ' These two body types show all eight fields, from offset 2 (bit7) down to offset
                ' 16 (bit0).
                Case BODY_TYPE_MC, BODY_TYPE_OMNI
                    sVal = sdata.Substring(2, 1)
                    If sVal = ":" Then sVal = "10"
                    If sVal = "0" Then sVal = ""
                    sSensor(7) = sVal & sdata.Substring(3, 1)
                    sDispVal = sDispVal & "bit7=" & sSensor(7) & "% "
                    sVal = sdata.Substring(4, 1)
                    If sVal = ":" Then sVal = "10"
                    If sVal = "0" Then sVal = ""
                    sSensor(6) = sVal & sdata.Substring(5, 1)
                    sDispVal = sDispVal & "bit6=" & sSensor(6) & "% "
                    sVal = sdata.Substring(6, 1)
                    If sVal = ":" Then sVal = "10"
                    If sVal = "0" Then sVal = ""
                    sSensor(5) = sVal & sdata.Substring(7, 1)
                    sDispVal = sDispVal & "bit5=" & sSensor(5) & "% "
                    sVal = sdata.Substring(8, 1)
                    If sVal = ":" Then sVal = "10"
                    If sVal = "0" Then sVal = ""
                    sSensor(4) = sVal & sdata.Substring(9, 1)
                    sDispVal = sDispVal & "bit4=" & sSensor(4) & "% "
                    sVal = sdata.Substring(10, 1)
                    If sVal = ":" Then sVal = "10"
                    If sVal = "0" Then sVal = ""
                    sSensor(3) = sVal & sdata.Substring(11, 1)
                    sDispVal = sDispVal & "bit3=" & sSensor(3) & "% "
                    sVal = sdata.Substring(12, 1)
                    If sVal = ":" Then sVal = "10"
                    If sVal = "0" Then sVal = ""
                    sSensor(2) = sVal & sdata.Substring(13, 1)
                    sDispVal = sDispVal & "bit2=" & sSensor(2) & "% "
                    sVal = sdata.Substring(14, 1)
                    If sVal = ":" Then sVal = "10"
                    If sVal = "0" Then sVal = ""
                    sSensor(1) = sVal & sdata.Substring(15, 1)
                    sDispVal = sDispVal & "bit1=" & sSensor(1) & "% "
                    sVal = sdata.Substring(16, 1)
                    If sVal = ":" Then sVal = "10"
                    If sVal = "0" Then sVal = ""
                    sSensor(0) = sVal & sdata.Substring(17, 1)
                    sDispVal = sDispVal & "bit0=" & sSensor(0) & "% "

            End Select
            ToolStripStatusLabel2.Text = sDispVal

        Else
            ' Any other string takes this branch, including the "00" that the menu handlers pass
            ' to reset the line.
            ToolStripStatusLabel2.Text = My.Resources.Resources.String_Voltage.ToString()
        End If

    End Sub

    ''' <summary>
    ''' Gives the per-user settings folder as ApplicationData\CompanyName\AssemblyName; the
    ''' simulator file is written there.
    ''' </summary>
    Shared Function GetSettingPath() As String

        Return Path.Combine( _
                Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), _
                System.Windows.Forms.Application.CompanyName & "\" & My.Application.Info.AssemblyName)
    End Function

    ''' <summary>
    ''' Returns the COM port number, or -1 when automatic search finds no port.
    ''' </summary>
    Shared Function get_com_no() As Integer
        Dim i As Integer

        If sCOM_AUTO = "0" Then
            ' Manual mode parses the digits after the three-character prefix: "COM12" gives 12.
            Return CInt(sComport.Substring(3, sComport.Length - 3))
        Else
            ' In automatic mode sComport is rewritten only when searchComName finds a match, so a
            ' failed search leaves the previous name in place.
            i = searchComName("USB Serial Port")
            If i <> -1 Then
                sComport = "COM" & i
            End If
            Return i
        End If

    End Function
    ''' <summary>
    ''' CheckedChanged fires for both the button being cleared and the one being set; only the
    ''' checked one writes sSENSOR_NOT.
    ''' </summary>
    Private Sub RadioButton_White_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_White.CheckedChanged
        If RadioButton_White.Checked = True Then
            sSENSOR_NOT = "0"
        End If
    End Sub

    Private Sub RadioButton_Black_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Black.CheckedChanged
        If RadioButton_Black.Checked = True Then
            sSENSOR_NOT = "1"
        End If
    End Sub
    Private Sub ComboBoxType_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBoxType.MouseWheel
        ' Marks the wheel event handled so scrolling over the box does not change the body type.
        CType(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub
    Private Sub ComboBoxType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxType.SelectedIndexChanged

        ' Changes raised while the form is still loading are ignored, so loading does not reset
        ' the view.
        If fLoadEnd = False Then
            Exit Sub
        End If

        ' Indexes 0 to 5 map to the six body types; any other index leaves sBODY_TYPE unchanged
        ' but still resets the view.
        If ComboBoxType.SelectedIndex = 0 Then
            sBODY_TYPE = BODY_TYPE_MINI
        ElseIf ComboBoxType.SelectedIndex = 1 Then
            sBODY_TYPE = BODY_TYPE_MC
        ElseIf ComboBoxType.SelectedIndex = 2 Then
            sBODY_TYPE = BODY_TYPE_OMNI
        ElseIf ComboBoxType.SelectedIndex = 3 Then
            sBODY_TYPE = BODY_TYPE_RACER
        ElseIf ComboBoxType.SelectedIndex = 4 Then
            sBODY_TYPE = BODY_TYPE_RACERA
        ElseIf ComboBoxType.SelectedIndex = 5 Then
            sBODY_TYPE = BODY_TYPE_RACERF
        End If
        ' Both scroll bars and the picture go back to the top-left, because the new body type may
        ' have a different drawing.
        VScroll1.Value = 0
        HScroll1.Value = 0
        Picture1.Top = 0
        Picture1.Left = 0

        ' Reruns the activation handler so the form is rebuilt for the new body type.
        main_Activated(sender, e)

        Refresh()

    End Sub
    ''' <summary>
    ''' Selects all the text on entry so typing replaces the value rather than adding to it.
    ''' </summary>
    Private Sub NumericUpDown_RUN_PWM_L_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_RUN_PWM_L.Enter
        Dim len As Integer = NumericUpDown_RUN_PWM_L.Text.Length

        If len <> 0 Then
            NumericUpDown_RUN_PWM_L.Select(0, len)
        End If
    End Sub
    Private Sub NumericUpDown_RUN_PWM_R_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_RUN_PWM_R.Enter
        Dim len As Integer = NumericUpDown_RUN_PWM_R.Text.Length

        ' Unlike the left control, this one has no empty-text check before Select.
        NumericUpDown_RUN_PWM_R.Select(0, len)
    End Sub
    Private Sub NumericUpDown_RUN_PWM_L_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_RUN_PWM_L.Click
        Dim len As Integer = NumericUpDown_RUN_PWM_L.Text.Length

        If len <> 0 Then
            NumericUpDown_RUN_PWM_L.Select(0, len)
        End If
    End Sub

    Private Sub NumericUpDown_RUN_PWM_R_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_RUN_PWM_R.Click
        Dim len As Integer = NumericUpDown_RUN_PWM_R.Text.Length

        NumericUpDown_RUN_PWM_R.Select(0, len)
    End Sub

    ''' <summary>
    ''' This control has two LostFocus handlers; whichever runs first, empty text ends with
    ''' sRUN_PWM_L set from Value, and otherwise it takes the typed text.
    ''' </summary>
    Private Sub NumericUpDown_RUN_PWM_L_LostFocusSave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_RUN_PWM_L.LostFocus
        sRUN_PWM_L = NumericUpDown_RUN_PWM_L.Text
    End Sub
    Private Sub NumericUpDown_RUN_PWM_R_LostFocusSave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_RUN_PWM_R.LostFocus
        sRUN_PWM_R = NumericUpDown_RUN_PWM_R.Text
    End Sub

    Private Sub NumericUpDown_RUN_PWM_L_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_RUN_PWM_L.LostFocus
        ' Text that was cleared is put back from Value so the field never stays blank.
        If NumericUpDown_RUN_PWM_L.Text = "" Then
            sRUN_PWM_L = NumericUpDown_RUN_PWM_L.Value.ToString()
            NumericUpDown_RUN_PWM_L.Text = sRUN_PWM_L
        End If
    End Sub

    Private Sub NumericUpDown_RUN_PWM_R_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_RUN_PWM_R.LostFocus
        If NumericUpDown_RUN_PWM_R.Text = "" Then
            sRUN_PWM_R = NumericUpDown_RUN_PWM_R.Value.ToString()
            NumericUpDown_RUN_PWM_R.Text = sRUN_PWM_R
        End If
    End Sub

    ''' <summary>
    ''' Builds the window title as "file - assembly Ver.major.minor.build.revision", adding " *"
    ''' when iEditState shows unsaved edits.
    ''' </summary>
    Private Sub TitleShow()
        Dim s As String

        If sFilename = "" Then
            s = ""
        Else
            s = Path.GetFileName(sFilename) & " - "
        End If

        s = s & My.Application.Info.AssemblyName & " Ver." _
            & My.Application.Info.Version.Major.ToString("##") & "." _
            & My.Application.Info.Version.Minor.ToString("00") & "." _
            & My.Application.Info.Version.Build.ToString("00") & "." _
            & My.Application.Info.Version.Revision.ToString("00")

        If iEditState <> 0 Then
            s = s & " *"
        End If

        Me.Text = s

    End Sub
    Private Sub mnu_logGet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_logGet.Click
        ' Pumps messages until the receive flag drops, so a packet being received can finish
        ' before the port is closed.
        While iCommDataRecv = 1
            Application.DoEvents()
        End While
        ' iMiconWrite stays 1 for the whole time the dialog is open and goes back to 0 afterwards.
        iMiconWrite = 1

        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If

        ' "00" fails the packet check, so the status bar shows the plain voltage text while the
        ' form is not receiving.
        AnalogDataShow("00")


        getlog.ShowDialog()
        ' Mono raises Shown only once on a dialog that closed itself in Shown, so each use gets a new one.
        getlog.Dispose()
        iMiconWrite = 0
    End Sub


    ''' <summary>
    ''' Same hand-off as the log menu, but the firmware transfer runs directly instead of through a
    ''' dialog.
    ''' </summary>
    Private Sub mnu_FirmwareWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_FirmwareWrite.Click

        While iCommDataRecv = 1
            Application.DoEvents()
        End While
        iMiconWrite = 1
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        AnalogDataShow("00")

        transfer.FirmwareWrite()

        iMiconWrite = 0
    End Sub
    ''' <summary>
    ''' Stores the step for the next ValueChanged: each 120-unit notch is 2 after the control was
    ''' clicked and 3 otherwise.
    ''' </summary>
    Private Sub NumericUpDown_RUN_PWM_L_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown_RUN_PWM_L.MouseWheel

        If fNumericUpDown_MouseOn = 1 Then
            ' e.Delta / 120 is a floating division rounded on assignment, so a full notch of 120
            ' gives exactly 2 here and 3 below.
            iNumericUpDown_RUN_PWM_L_MouseWheel = e.Delta / 120 * 2
        Else
            iNumericUpDown_RUN_PWM_L_MouseWheel = e.Delta / 120 * 3
        End If

    End Sub
    Private Sub NumericUpDown_RUN_PWM_R_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown_RUN_PWM_R.MouseWheel

        If fNumericUpDown_MouseOn = 1 Then
            iNumericUpDown_RUN_PWM_R_MouseWheel = e.Delta / 120 * 2
        Else
            iNumericUpDown_RUN_PWM_R_MouseWheel = e.Delta / 120 * 3
        End If

    End Sub

    Private Sub NumericUpDown_RUN_PWM_L_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_RUN_PWM_L.ValueChanged
        Dim i As Integer
        ' Acts only when a wheel step is pending, so typing and arrow keys keep the control's own
        ' change.
        If iNumericUpDown_RUN_PWM_L_MouseWheel <> 0 Then
            ' Subtracts the pending step from the Value at this point and clamps the result to
            ' 0..100: with Value 50 and a step of 3 the result is 47.
            i = Decimal.Subtract(NumericUpDown_RUN_PWM_L.Value, iNumericUpDown_RUN_PWM_L_MouseWheel)
            If i < 0 Then i = 0
            If i > 100 Then i = 100
            ' The step is cleared before Value is assigned, so the ValueChanged raised by that
            ' assignment finds zero and does nothing.
            iNumericUpDown_RUN_PWM_L_MouseWheel = 0
            NumericUpDown_RUN_PWM_L.Value = i
        End If
    End Sub

    Private Sub NumericUpDown_RUN_PWM_R_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_RUN_PWM_R.ValueChanged
        Dim i As Integer
        If iNumericUpDown_RUN_PWM_R_MouseWheel <> 0 Then
            i = Decimal.Subtract(NumericUpDown_RUN_PWM_R.Value, iNumericUpDown_RUN_PWM_R_MouseWheel)
            If i < 0 Then i = 0
            If i > 100 Then i = 100
            iNumericUpDown_RUN_PWM_R_MouseWheel = 0
            NumericUpDown_RUN_PWM_R.Value = i
        End If
    End Sub
    ''' <summary>
    ''' Scrolls only while the pointer is over the picture; iScrollState 0 scrolls vertically, any
    ''' other value horizontally.
    ''' </summary>
    Private Sub Picture1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseWheel
        Dim i As Integer
        If fPicture1_MouseOn <> 0 Then
            If iScrollState = 0 Then

                ' One 120-unit notch moves the scroll bar by 24, and a negative Delta moves it
                ' forward.
                i = e.Delta / 5
                ' The value is kept between 0 and Maximum - LargeChange + 1, the largest value a
                ' user can reach by dragging the bar.
                If VScroll1.Maximum - VScroll1.LargeChange + 1 > VScroll1.Value - i Then
                    If VScroll1.Value - i > 0 Then
                        VScroll1.Value = VScroll1.Value - i
                    Else
                        VScroll1.Value = 0
                    End If
                Else
                    VScroll1.Value = VScroll1.Maximum - VScroll1.LargeChange + 1
                End If

                ' The scroll value is read as thousandths of the overflow: with Picture1 3000
                ' high, Picture2 1000 high and Value 500, Top becomes -2000 * 500 / 1000 = -1000.
                Picture1.Top = (0 - (Picture1.Height - Picture2.Height)) * VScroll1.Value / 1000

            Else
                i = e.Delta / 5
                If HScroll1.Maximum - HScroll1.LargeChange + 1 > HScroll1.Value - i Then
                    If HScroll1.Value - i > 0 Then
                        HScroll1.Value = HScroll1.Value - i
                    Else
                        HScroll1.Value = 0
                    End If
                Else
                    HScroll1.Value = HScroll1.Maximum - HScroll1.LargeChange + 1
                End If

                Picture1.Left = (0 - (Picture1.Width - Picture2.Width)) * HScroll1.Value / 1000
            End If
        End If


    End Sub

    Private Sub Picture1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture1.MouseEnter
        ' Focusing the picture on entry lets it receive MouseWheel, which Windows Forms sends to
        ' the focused control.
        Picture1.Select()
        fPicture1_MouseOn = 1
    End Sub
    Private Sub Picture1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture1.MouseLeave
        fPicture1_MouseOn = 0
    End Sub

    Private Sub GroupBox_Pwm_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox_Pwm.MouseLeave
        ' Leaving the PWM group returns both PWM controls to the 3-per-notch wheel step.
        fNumericUpDown_MouseOn = 0
    End Sub
    Private Sub NumericUpDown_RUN_PWM_L_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown_RUN_PWM_L.MouseClick
        fNumericUpDown_MouseOn = 1
    End Sub
    Private Sub NumericUpDown_RUN_PWM_R_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown_RUN_PWM_R.MouseClick
        fNumericUpDown_MouseOn = 1
    End Sub
    Private Sub ButtonSimulator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSimulator.Click
        Dim sFILE As String
        Dim st As Integer
        sFILE = "simulation.blo"
        ' block_check must return -1 for the program to be exported; any other result stops here.
        st = block_check()
        If st <> -1 Then Exit Sub

        ' block_save returns 1 when it cannot write simulation.blo in the settings folder, and the
        ' simulator is then not started.
        st = block_save(GetSettingPath & "\" & sFILE)
        If st = 1 Then
            MessageBox.Show("シミュレーター用ファイルを作れませんでした。" & vbCrLf & "ブロック・コマンダーを再インストールしてください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim psi As New ProcessStartInfo
        psi.FileName = "block_simulator_racer.exe"
        ' The path is quoted so a settings folder containing spaces reaches the simulator as one
        ' argument.
        psi.Arguments = ("""" & GetSettingPath() & "\" & sFILE & """")

        ' Settings are saved before the simulator starts.
        ini_save()
        Process.Start(psi)

    End Sub


    ''' <summary>
    ''' Puts one block of the button's Tag type in the 1-by-1 clipboard; Tag 2 instead lays that
    ''' block along every selected cell.
    ''' </summary>
    Private Sub Buttons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim x, y, w As Integer
        Dim st As Integer

        iClipSizeX = 1
        iClipSizeY = 1
        ' The default exits differ: BODY_TYPE_RACERF gets yes 1 and no 0, every other body type
        ' gets yes 0 and no 1.
        If sBODY_TYPE <> BODY_TYPE_RACERF Then
            iClipType(0, 0) = CInt(CType(sender, Button).Tag)
            iClipYes(0, 0) = 0
            iClipNo(0, 0) = 1
            iClipData1(0, 0) = 0
            iClipData2(0, 0) = 0
            iClipSel(0, 0) = False
        Else
            iClipType(0, 0) = CInt(CType(sender, Button).Tag)
            iClipYes(0, 0) = 1
            iClipNo(0, 0) = 0
            iClipData1(0, 0) = 0
            iClipData2(0, 0) = 0
            iClipSel(0, 0) = False
        End If

        ' Any Tag other than 2 just pastes the single block at the current selection.
        If CType(sender, Button).Tag <> 2 Then
            ButtonPaste_Click(sender, e)
            Exit Sub

        End If

        st = 0
        ' Copies the selection into work, counts the selected cells and clears iSel and work2;
        ' work2 later marks cells already filled.
        For y = 0 To 19
            For x = 0 To 19
                If (iSel(x, y) = -1) Then st = st + 1
                work(x, y) = iSel(x, y)
                iSel(x, y) = 0
                work2(x, y) = 0
            Next
        Next
        ' With nothing selected the method returns, and the selection has already been cleared by
        ' the loop above.
        If st = 0 Then
            Exit Sub
        End If

        ' The start is the last selected cell, in row-by-row order, that some neighbour's exit
        ' points into; without one it is the first selected cell.
        Dim ix, iy As Integer
        ix = -1
        iy = -1
        'search real incoming terget block.
        For y = 0 To 19
            For x = 0 To 19
                If work(x, y) = -1 Then
                    w = CheckIncomingBlock(x, y)
                    If w <> -1 Then
                        ix = x
                        iy = y
                    End If
                End If
            Next
        Next

        If ix = -1 Then
            'no read terget block. search first block.
            For y = 0 To 19
                For x = 0 To 19
                    If work(x, y) = -1 Then
                        ix = x
                        iy = y
                        GoTo FirstFound
                    End If
                Next
            Next
        End If
FirstFound:
        x = ix
        y = iy

        ' A single selected cell takes its direction from an incoming neighbour, or 1 when there
        ' is none.
        If st = 1 Then
            st = CheckIncomingBlock(x, y)
            If st <> -1 Then
                iClipYes(0, 0) = st
            Else
                iClipYes(0, 0) = 1
            End If
            ' The no exit is the next direction modulo 4: yes 3 gives no 0, and yes 1 gives no 2.
            iClipNo(0, 0) = (iClipYes(0, 0) + 1) And 3
            iSel(x, y) = -1
            ButtonPaste_Click(sender, e)
        Else
            ' The grid is saved to the second snapshot before any paste, so the undo buffer can
            ' later hold the state from before the whole walk.
            CtrlZ2Save()
            st = 1
            While st
                ' Each step picks an unvisited selected neighbour, points the block's yes exit at
                ' it, pastes, marks the cell in work2 and moves on.
                iClipYes(0, 0) = CheckNextBlock(x, y)
                If iClipYes(0, 0) <> -1 Then
                    iClipNo(0, 0) = (iClipYes(0, 0) + 1) And 3
                    iSel(x, y) = -1
                    ' fAppendCheck is false only for the duration of each paste in the walk.
                    fAppendCheck = False
                    ButtonPaste_Click(sender, e)
                    fAppendCheck = True
                    iSel(x, y) = 0
                    work2(x, y) = -1
                    ' Direction codes: 0 is x + 1, 1 is y + 1, 2 is x - 1 and 3 is y - 1.
                    If iClipYes(0, 0) = 0 Then x += 1
                    If iClipYes(0, 0) = 2 Then x -= 1
                    If iClipYes(0, 0) = 3 Then y -= 1
                    If iClipYes(0, 0) = 1 Then y += 1
                Else
                    ' At the end of the path an empty last cell still gets a block, aimed like a
                    ' single-cell paste.
                    If iType(x, y) = 0 Then
                        st = CheckIncomingBlock(x, y)
                        If st <> -1 Then
                            iClipYes(0, 0) = st
                        Else
                            iClipYes(0, 0) = 1
                        End If
                        iClipNo(0, 0) = (iClipYes(0, 0) + 1) And 3
                        iSel(x, y) = -1
                        fAppendCheck = False
                        ButtonPaste_Click(sender, e)
                        fAppendCheck = True
                    End If
                    st = 0
                    ' Copies the pre-walk snapshot into the undo buffer, so one undo removes the
                    ' whole path.
                    CtrlZ2toCtrlZ()
                End If
            End While
        End If


    End Sub
    ' if exist return no. or no block return -1
    Private Function CheckIncomingBlock(ByVal x As Integer, ByVal y As Integer) As Integer
        Dim st As Integer

        ' Checks the neighbours above, below, left and right, in that order, for a block whose
        ' exit points into (x, y), and returns that exit's direction (1, 3, 0, 2) or -1; the first
        ' match wins.
        If y > 0 Then
            st = 0
            Select Case iType(x, y - 1)
                Case 0
                    st = 0
                ' Types 5, 8, 11, 12 and 15 count through either exit; other non-empty types count
                ' only through yes.
                Case 5, 8, 11, 12, 15
                    If (iYes(x, y - 1) = 1 Or iNo(x, y - 1) = 1) Then st = 1
                Case Else
                    If (iYes(x, y - 1) = 1) Then st = 1
            End Select
            If st = 1 Then Return 1
        End If
        If y < 20 Then
            st = 0
            Select Case iType(x, y + 1)
                Case 0
                    st = 0
                Case 5, 8, 11, 12, 15
                    If (iYes(x, y + 1) = 3 Or iNo(x, y + 1) = 3) Then st = 1
                Case Else
                    If (iYes(x, y + 1) = 3) Then st = 1
            End Select
            If st = 1 Then Return 3
        End If
        If x > 0 Then
            st = 0
            Select Case iType(x - 1, y)
                Case 0
                    st = 0
                Case 5, 8, 11, 12, 15
                    If (iYes(x - 1, y) = 0 Or iNo(x - 1, y) = 0) Then st = 1
                Case Else
                    If (iYes(x - 1, y) = 0) Then st = 1
            End Select
            If st = 1 Then Return 0
        End If
        If x < 20 Then
            st = 0
            Select Case iType(x + 1, y)
                Case 0
                    st = 0
                Case 5, 8, 11, 12, 15
                    If (iYes(x + 1, y) = 2 Or iNo(x + 1, y) = 2) Then st = 1
                Case Else
                    If (iYes(x + 1, y) = 2) Then st = 1
            End Select
            If st = 1 Then Return 2
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Returns the direction to a selected, not yet visited neighbour, checking down (1), right
    ''' (0), up (3) and left (2) in that order, or -1 when there is none.
    ''' </summary>
    Private Function CheckNextBlock(ByVal x As Integer, ByVal y As Integer) As Integer
        If y < 20 Then
            If work(x, y + 1) = -1 And work2(x, y + 1) <> -1 Then
                Return 1
            End If
        End If
        If x < 20 Then
            If work(x + 1, y) = -1 And work2(x + 1, y) <> -1 Then
                Return 0
            End If
        End If
        If y > 0 Then
            If work(x, y - 1) = -1 And work2(x, y - 1) <> -1 Then
                Return 3
            End If
        End If
        If x > 0 Then
            If work(x - 1, y) = -1 And work2(x - 1, y) <> -1 Then
                Return 2
            End If
        End If

        Return -1
    End Function
    ''' <summary>
    ''' Copies all six cell arrays into the undo snapshot that CtrlZkey restores.
    ''' </summary>
    Private Sub CtrlZSave()
        Dim x, y As Integer

        For y = 0 To 19
            For x = 0 To 19
                iCtrlZType(x, y) = iType(x, y)
                iCtrlZYes(x, y) = iYes(x, y)
                iCtrlZNo(x, y) = iNo(x, y)
                iCtrlZData1(x, y) = iData1(x, y)
                iCtrlZData2(x, y) = iData2(x, y)
                iCtrlZSel(x, y) = iSel(x, y)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Fills a second snapshot without touching the undo buffer, so a multi-step edit can capture
    ''' its start.
    ''' </summary>
    Private Sub CtrlZ2Save()
        Dim x, y As Integer

        For y = 0 To 19
            For x = 0 To 19
                iCtrlZ2Type(x, y) = iType(x, y)
                iCtrlZ2Yes(x, y) = iYes(x, y)
                iCtrlZ2No(x, y) = iNo(x, y)
                iCtrlZ2Data1(x, y) = iData1(x, y)
                iCtrlZ2Data2(x, y) = iData2(x, y)
                iCtrlZ2Sel(x, y) = iSel(x, y)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Makes the second snapshot the undo state.
    ''' </summary>
    Private Sub CtrlZ2toCtrlZ()
        Dim x, y As Integer

        For y = 0 To 19
            For x = 0 To 19
                iCtrlZType(x, y) = iCtrlZ2Type(x, y)
                iCtrlZYes(x, y) = iCtrlZ2Yes(x, y)
                iCtrlZNo(x, y) = iCtrlZ2No(x, y)
                iCtrlZData1(x, y) = iCtrlZ2Data1(x, y)
                iCtrlZData2(x, y) = iCtrlZ2Data2(x, y)
                iCtrlZSel(x, y) = iCtrlZ2Sel(x, y)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Restores the whole grid from the undo snapshot, leaves the snapshot unchanged and repaints.
    ''' </summary>
    Private Sub CtrlZkey()
        Dim x, y As Integer

        For y = 0 To 19
            For x = 0 To 19
                iType(x, y) = iCtrlZType(x, y)
                iYes(x, y) = iCtrlZYes(x, y)
                iNo(x, y) = iCtrlZNo(x, y)
                iData1(x, y) = iCtrlZData1(x, y)
                iData2(x, y) = iCtrlZData2(x, y)
                iSel(x, y) = iCtrlZSel(x, y)
            Next
        Next
        Refresh()
    End Sub

End Class
