''' <summary>
''' Dialog that edits one motor block at grid cell (iX, iY). It copies that cell's values from the
''' shared iType, iYes, iNo, iData1 and iData2 arrays into private working fields, lets the user
''' change them, and writes them back only when OK is pressed. Text typing, the spin buttons, the
''' arrow keys, the mouse wheel, the check boxes and the direction combo all change the working
''' fields and then invalidate Picture1, whose Paint handler redraws the block preview through
''' main.block_change. PWM_L_set and PWM_R_set parse, step and clamp the power to -100..100. For the
''' omni body type, bit 0 of each data word carries a check box flag and the power keeps to even
''' values.
''' </summary>
Public Class motor
    ''' <summary>
    ''' Working copy of the cell being edited: loaded in motor_Load, dropped on Cancel, copied to
    ''' the arrays in CommandOk_Click. iSubNo is never changed by the form and is saved as loaded.
    ''' </summary>
    Dim iSubType As Integer
    Dim iSubYes As Integer
    Dim iSubNo As Integer
    Dim iSubData1 As Integer
    Dim iSubData2 As Integer


    Private Declare Function GetTickCount Lib "Kernel32" () As Integer


    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            ' On the omni body, bit 0 of iSubData1 is the left check box flag; the power in the
            ' upper bits is left untouched.
            iSubData1 = iSubData1 Or 1
        Else
            ' &HFFFFFFFE here is the Integer -2, so only bit 0 is cleared.
            iSubData1 = iSubData1 And (&HFFFFFFFE)
        End If
        Picture1.Invalidate()
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            iSubData2 = iSubData2 Or 1
        Else
            iSubData2 = iSubData2 And (&HFFFFFFFE)
        End If
        Picture1.Invalidate()
    End Sub

    Private Sub ComboYes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboYes.SelectedIndexChanged
        iSubYes = ComboYes.SelectedIndex
        Picture1.Invalidate()
    End Sub

    Private Sub CommandOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandOk.Click
        ' Re-parse and clamp both text boxes first, so a value typed but not yet normalized (e.g.
        ' "250" becoming 100) reaches the working fields before they are copied.
        PWM_L_set(0, 1)
        PWM_R_set(0, 1)

        ' Only here does the edit reach the shared grid arrays; Cancel closes without this copy,
        ' so the arrays keep their old values.
        iType(iX, iY) = iSubType
        iYes(iX, iY) = iSubYes
        iNo(iX, iY) = iSubNo
        iData1(iX, iY) = iSubData1
        iData2(iX, iY) = iSubData2

        Me.Close()
    End Sub

    Private Sub CommandCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandCancel.Click
        Me.Close()
    End Sub

    Private Sub motor_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Text = "X=" & iX & " Y=" & iY
        Select Case sBODY_TYPE
            Case BODY_TYPE_MINI, BODY_TYPE_MC, BODY_TYPE_RACER, BODY_TYPE_RACERA, BODY_TYPE_RACERF
                CheckBox1.Visible = False
                CheckBox2.Visible = False
                ' Other body types keep the signed power directly in the data words, so it is
                ' shown as is. Setting Text raises TextChanged, which re-parses it through
                ' PWM_L_set and PWM_R_set.
                TextBox_PWM_L.Text = iSubData1
                TextBox_PWM_R.Text = iSubData2
            Case BODY_TYPE_OMNI
                CheckBox1.Visible = True
                CheckBox2.Visible = True

                ' The check boxes are set before the text boxes. Their CheckedChanged handlers
                ' touch only bit 0, and the later text write then stores the power around that
                ' bit.
                If (iSubData1 And 1) = 0 Then
                    CheckBox1.CheckState = CheckState.Unchecked
                Else
                    CheckBox1.CheckState = CheckState.Checked
                End If

                If (iSubData2 And 1) = 0 Then
                    CheckBox2.CheckState = CheckState.Unchecked
                Else
                    CheckBox2.CheckState = CheckState.Checked
                End If
                ' Shows the word with the flag bit cleared, e.g. a stored -51 (power -52, flag 1)
                ' shows as -52.
                TextBox_PWM_L.Text = Convert.ToInt32(Hex(iSubData1 And &HFFFFFFFEL), 16)
                TextBox_PWM_R.Text = Convert.ToInt32(Hex(iSubData2 And &HFFFFFFFEL), 16)
        End Select

        ComboYes.SelectedIndex = iSubYes

        ' Focusing the left box runs its Enter handler, which selects the text so typing replaces
        ' it.
        TextBox_PWM_L.Focus()
        Picture1.Invalidate()
    End Sub

    Private Sub motor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & sIconFilename)

        Dim combTableY As New DataTable("combTableY")

        Me.AcceptButton = CommandOk
        Me.CancelButton = CommandCancel

        combTableY.Columns.Add("NAME", GetType(String))
        combTableY.Rows.Add(New Object() {My.Resources.String_Right.ToString()})
        combTableY.Rows.Add(New Object() {My.Resources.String_Down.ToString()})
        combTableY.Rows.Add(New Object() {My.Resources.String_Left.ToString()})
        combTableY.Rows.Add(New Object() {My.Resources.String_Up.ToString()})
        ComboYes.DisplayMember = "NAME"
        ' Binding the combo can raise SelectedIndexChanged and overwrite iSubYes. The working
        ' fields are loaded after this, so that write does not survive.
        ComboYes.DataSource = combTableY

        ' A cell holding any other block type starts as a fresh motor with all values zero; only
        ' an existing motor block keeps its stored values.
        If iType(iX, iY) <> DefMotor Then
            iSubType = DefMotor
            iSubYes = 0
            iSubNo = 0
            iSubData1 = 0
            iSubData2 = 0
        Else
            iSubType = iType(iX, iY)
            iSubYes = iYes(iX, iY)
            iSubNo = iNo(iX, iY)
            iSubData1 = iData1(iX, iY)
            iSubData2 = iData2(iX, iY)
        End If
        ' Lets motor_KeyDown see Up and Down before the focused text box does.
        Me.KeyPreview = True
    End Sub

    Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        ' The preview draws the working values, not the grid arrays, so it shows unsaved edits.
        main.block_change(e.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)
    End Sub

    Private Sub Button_PWM_L_UP_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_PWM_L_UP.MouseDown
        Dim dTime As Long
        Dim dNow As Long
        Dim dOld As Long = 0

        ' Hold-to-repeat: one step at once, then, after a 500 ms delay, one step every 100 ms
        ' while the left button stays down. dNow is the time past the delay and dOld the dNow of
        ' the last repeat, so repeats fire at about 600, 700 and 800 ms. DoEvents keeps the form
        ' responsive and repainting while this loop runs.
        dTime = GetTickCount()
        PWM_L_set(1, (1))
        While (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left
            Application.DoEvents()

            If (GetTickCount() - dTime) >= 500 Then
                dNow = GetTickCount() - dTime - 500
                If (dNow - dOld) >= 100 Then
                    dOld = dNow
                    PWM_L_set(1, (1))
                End If
            End If
        End While
    End Sub

    Private Sub Button_PWM_L_DOWN_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_PWM_L_DOWN.MouseDown
        Dim dTime As Long
        Dim dNow As Long
        Dim dOld As Long = 0

        ' Same repeat timing as Button_PWM_L_UP_MouseDown, stepping down.
        dTime = GetTickCount()
        PWM_L_set(-1, (1))
        While (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left
            Application.DoEvents()

            If (GetTickCount() - dTime) >= 500 Then
                dNow = GetTickCount() - dTime - 500
                If (dNow - dOld) >= 100 Then
                    dOld = dNow
                    PWM_L_set(-1, (1))
                End If
            End If
        End While
    End Sub

    Private Sub Button_PWM_R_UP_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_PWM_R_UP.MouseDown
        Dim dTime As Long
        Dim dNow As Long
        Dim dOld As Long = 0

        ' Same repeat timing as Button_PWM_L_UP_MouseDown, for the right motor.
        dTime = GetTickCount()
        PWM_R_set(1, (1))
        While (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left
            Application.DoEvents()

            If (GetTickCount() - dTime) >= 500 Then
                dNow = GetTickCount() - dTime - 500
                If (dNow - dOld) >= 100 Then
                    dOld = dNow
                    PWM_R_set(1, (1))
                End If
            End If
        End While
    End Sub

    Private Sub Button_PWM_R_DOWN_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_PWM_R_DOWN.MouseDown
        Dim dTime As Long
        Dim dNow As Long
        Dim dOld As Long = 0

        ' Same repeat timing as Button_PWM_L_UP_MouseDown, right motor stepping down.
        dTime = GetTickCount()
        PWM_R_set(-1, (1))
        While (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left
            Application.DoEvents()

            If (GetTickCount() - dTime) >= 500 Then
                dNow = GetTickCount() - dTime - 500
                If (dNow - dOld) >= 100 Then
                    dOld = dNow
                    PWM_R_set(-1, (1))
                End If
            End If
        End While
    End Sub

    Private Sub TextBox_PWM_L_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_PWM_L.Leave
        ' Leaving the box rewrites its text as the parsed, clamped value.
        PWM_L_set(0, 1)
    End Sub

    Private Sub TextBox_PWM_R_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_PWM_R.Leave
        PWM_R_set(0, 1)
    End Sub

    Private Sub TextBox_PWM_L_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_PWM_L.Enter
        TextBox_PWM_L.SelectAll()
    End Sub

    Private Sub TextBox_PWM_R_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_PWM_R.Enter
        TextBox_PWM_R.SelectAll()
    End Sub

    Private Sub TextBox_PWM_L_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_PWM_L.MouseClick
        TextBox_PWM_L.SelectAll()
    End Sub

    Private Sub TextBox_PWM_R_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_PWM_R.MouseClick
        TextBox_PWM_R.SelectAll()
    End Sub

    Private Sub TextBox_PWM_L_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_PWM_L.TextChanged
        ' Parses the text as typed without writing it back, so partial input such as "-" is not
        ' replaced mid-edit; it stores 0 until the text parses.
        PWM_L_set(0, 0)
    End Sub

    Private Sub TextBox_PWM_R_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_PWM_R.TextChanged
        PWM_R_set(0, 0)
    End Sub

    Private Sub motor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyData must match exactly, so Up or Down held with a modifier key does nothing.
        Select Case e.KeyData
            Case Keys.Up
                If TextBox_PWM_L.Focused = True Then
                    PWM_L_set(1, 1)
                End If
                If TextBox_PWM_R.Focused = True Then
                    PWM_R_set(1, 1)
                End If
            Case Keys.Down
                If TextBox_PWM_L.Focused = True Then
                    PWM_L_set(-1, 1)
                End If
                If TextBox_PWM_R.Focused = True Then
                    PWM_R_set(-1, 1)
                End If
        End Select
    End Sub
    '----------------------------------------------------------
    'PWM_L_set
    '----------------------------------------------------------
    Private Sub PWM_L_set(ByVal data As Integer, ByVal textBoxChange As Integer)
        ' data is the step to add (0 only re-parses); a nonzero textBoxChange writes the clamped
        ' result back to the text box. Text that does not parse as an Int32 counts as 0.
        Dim pwm_L As Integer
        Try
            pwm_L = Int32.Parse(TextBox_PWM_L.Text)
        Catch
            pwm_L = 0
        End Try

        Select Case sBODY_TYPE
            Case BODY_TYPE_MINI, BODY_TYPE_MC, BODY_TYPE_RACER, BODY_TYPE_RACERA, BODY_TYPE_RACERF
                ' Other body types step by one and clamp, e.g. text 99 with data 1 gives 100, and
                ' 100 with data 1 stays 100.
                pwm_L = pwm_L + data
                If pwm_L > 100 Then
                    pwm_L = 100
                End If
                If pwm_L < -100 Then
                    pwm_L = -100
                End If
                If textBoxChange <> 0 Then
                    ' Assigning Text raises TextChanged, which calls back here with (0, 0) and
                    ' finds the same value, so it ends after one pass.
                    TextBox_PWM_L.Text = pwm_L
                End If
                iSubData1 = pwm_L

            Case BODY_TYPE_OMNI
                ' Omni steps by two, so one click moves between even values, e.g. 8 with data 1
                ' gives 10.
                pwm_L = pwm_L + data * 2
                ' The unsuffixed &HFFFFFFFE is the Integer -2, so this clears only bit 0. Odd
                ' negatives round down: -51 becomes -52. Both limits
                ' are even, so the stored power always stays even.
                pwm_L = pwm_L And (&HFFFFFFFE)
                If pwm_L > 100 Then
                    pwm_L = 100
                End If
                If pwm_L < -100 Then
                    pwm_L = -100
                End If
                If textBoxChange <> 0 Then
                    TextBox_PWM_L.Text = pwm_L
                End If
                ' Keeps the check box flag in bit 0 and adds the even power above it. Masking the
                ' Long-widened value gives its 32-bit pattern, and parsing that hex as Int32 turns
                ' it back into the signed number: power -52 with flag 1 stores -51.
                iSubData1 = (iSubData1 And 1) + Convert.ToInt32(Hex(pwm_L And &HFFFFFFFEL), 16)
        End Select
        Picture1.Invalidate()
    End Sub
    '----------------------------------------------------------
    'PWM_R_set
    '----------------------------------------------------------
    Private Sub PWM_R_set(ByVal data As Integer, ByVal textBoxChange As Integer)
        Dim pwm_R As Integer
        Try
            pwm_R = Int32.Parse(TextBox_PWM_R.Text)
        Catch
            pwm_R = 0
        End Try

        Select Case sBODY_TYPE
            Case BODY_TYPE_MINI, BODY_TYPE_MC, BODY_TYPE_RACER, BODY_TYPE_RACERA, BODY_TYPE_RACERF
                ' Same rules as PWM_L_set for the right text box, writing iSubData2.
                pwm_R = pwm_R + data
                If pwm_R > 100 Then
                    pwm_R = 100
                End If
                If pwm_R < -100 Then
                    pwm_R = -100
                End If
                If textBoxChange <> 0 Then
                    TextBox_PWM_R.Text = pwm_R
                End If
                iSubData2 = pwm_R

            Case BODY_TYPE_OMNI
                pwm_R = pwm_R + data * 2
                pwm_R = pwm_R And (&HFFFFFFFE)
                If pwm_R > 100 Then
                    pwm_R = 100
                End If
                If pwm_R < -100 Then
                    pwm_R = -100
                End If
                If textBoxChange <> 0 Then
                    TextBox_PWM_R.Text = pwm_R
                End If
                ' The CheckBox2 flag stays in bit 0; e.g. power 40 with flag 1 stores 41.
                iSubData2 = (iSubData2 And 1) + Convert.ToInt32(Hex(pwm_R And &HFFFFFFFEL), 16)
        End Select
        Picture1.Invalidate()
    End Sub
    '----------------------------------------------------------
    'PWM_L_Wheel
    '----------------------------------------------------------
    Private Sub TextBox_PWM_L_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox_PWM_L.MouseWheel
        ' One wheel notch is a Delta of 120, one step. CInt rounds, so a Delta of 60 (0.5) gives 0
        ' and -240 gives -2.
        PWM_L_set(CInt(e.Delta / 120), 1)
    End Sub
    '----------------------------------------------------------
    'PWM_R_Wheel
    '----------------------------------------------------------
    Private Sub TextBox_PWM_R_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox_PWM_R.MouseWheel
        PWM_R_set(CInt(e.Delta / 120), 1)
    End Sub
End Class
