' Prepares the main form before it is shown. While the form is hidden, it loads every bitmap for
' blocks, sensors, motors, servos, switches, LEDs, arrows and lines from the picture folder beside
' the executable. It then binds sixteen palette buttons to block-type tags and to one shared set
' of click, paint and mouse handlers. After that it opens the INI settings and starts a new
' program, then fills the body-type combo box, the sensor colour buttons and the PWM boxes from
' settings strings. It starts a one-second timer and checks the registry for a driver key.
' ini_open runs before any settings string is read, and fLoadEnd turns True only after the combo
' box is bound, just before the form becomes visible.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Partial Public Class main
    Inherits System.Windows.Forms.Form

    '******************************************
    '読み込み時イベント
    '******************************************
    Private Sub main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'デバッグ用
        Debug.Listeners.Add(New TextWriterTraceListener(Console.Out))


        'フォームを非表示にする
        Me.Visible = False

        ' Everything up to the button icons sits in this Try. If any load fails, for example a
        ' missing or unreadable image, control goes to the Catch, which shows one fixed message
        ' whatever the cause and ends the process with End. The form is never shown in that case.
        Try
            'アイコン
            Icon = New Icon(My.Application.Info.DirectoryPath & "\picture\block_commander_racer.ico")
            'ビットマップ
            bSelect = New Bitmap(My.Application.Info.DirectoryPath & "/picture/select.png")

            ' bBlock is filled in the order 0 to 15, one image per slot. Code elsewhere that
            ' indexes it by block number gets whichever file is stored at that position here.
            bBlock(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/none.png")
            bBlock(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/start.png")
            bBlock(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/nop.png")
            bBlock(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/label.png")
            bBlock(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/jump.png")
            bBlock(5) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor.png")
            bBlock(6) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor.png")
            bBlock(7) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timerset.png")
            bBlock(8) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timercheck.png")
            bBlock(9) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timersleep.png")
            bBlock(10) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/beep.png")
            bBlock(11) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/microsw.png")
            bBlock(12) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/dipsw.png")
            bBlock(13) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo.png")
            bBlock(14) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/led.png")
            bBlock(15) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor.png")

            ' Each bit position 0 to 3 has three images: on, off and mask. The same index picks
            ' the matching picture in all three arrays.
            bSensorOn(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_on_0bit.png")
            bSensorOn(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_on_1bit.png")
            bSensorOn(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_on_2bit.png")
            bSensorOn(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_on_3bit.png")
            bSensorOff(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_off_0bit.png")
            bSensorOff(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_off_1bit.png")
            bSensorOff(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_off_2bit.png")
            bSensorOff(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_off_3bit.png")
            bSensorMask(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_mask_0bit.png")
            bSensorMask(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_mask_1bit.png")
            bSensorMask(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_mask_2bit.png")
            bSensorMask(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_mask_3bit.png")

            ' The second sensor set has eight bit positions, 0 to 7, against four for the first
            ' set. Indexes 4 to 7 exist only in the bSensor2 arrays.
            bSensor2On(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_on_0bit.png")
            bSensor2On(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_on_1bit.png")
            bSensor2On(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_on_2bit.png")
            bSensor2On(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_on_3bit.png")
            bSensor2On(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_on_4bit.png")
            bSensor2On(5) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_on_5bit.png")
            bSensor2On(6) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_on_6bit.png")
            bSensor2On(7) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_on_7bit.png")
            bSensor2Off(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_off_0bit.png")
            bSensor2Off(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_off_1bit.png")
            bSensor2Off(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_off_2bit.png")
            bSensor2Off(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_off_3bit.png")
            bSensor2Off(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_off_4bit.png")
            bSensor2Off(5) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_off_5bit.png")
            bSensor2Off(6) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_off_6bit.png")
            bSensor2Off(7) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_off_7bit.png")
            bSensor2Mask(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_mask_0bit.png")
            bSensor2Mask(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_mask_1bit.png")
            bSensor2Mask(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_mask_2bit.png")
            bSensor2Mask(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_mask_3bit.png")
            bSensor2Mask(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_mask_4bit.png")
            bSensor2Mask(5) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_mask_5bit.png")
            bSensor2Mask(6) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_mask_6bit.png")
            bSensor2Mask(7) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2_mask_7bit.png")

            ' Each motor array holds five levels. Index 0 to 4 follows the file suffixes 0, 25,
            ' 50, 75 and 100, and Plus and Minus share the same index for the same magnitude. For
            ' example, index 2 is the p50 image in Plus and the m50 image in Minus.
            bMotorLeftPlus(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_left_p0.png")
            bMotorLeftPlus(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_left_p25.png")
            bMotorLeftPlus(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_left_p50.png")
            bMotorLeftPlus(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_left_p75.png")
            bMotorLeftPlus(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_left_p100.png")
            bMotorLeftMinus(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_left_m0.png")
            bMotorLeftMinus(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_left_m25.png")
            bMotorLeftMinus(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_left_m50.png")
            bMotorLeftMinus(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_left_m75.png")
            bMotorLeftMinus(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_left_m100.png")

            ' The right-motor arrays use the same five-level index as the left-motor arrays, so
            ' one level value selects matching pictures on both sides.
            bMotorRightPlus(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_right_p0.png")
            bMotorRightPlus(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_right_p25.png")
            bMotorRightPlus(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_right_p50.png")
            bMotorRightPlus(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_right_p75.png")
            bMotorRightPlus(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_right_p100.png")
            bMotorRightMinus(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_right_m0.png")
            bMotorRightMinus(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_right_m25.png")
            bMotorRightMinus(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_right_m50.png")
            bMotorRightMinus(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_right_m75.png")
            bMotorRightMinus(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_right_m100.png")

            ' The second motor set repeats the left/right and Plus/Minus layout with five levels
            ' each.
            bMotor2LeftPlus(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_left_p0.png")
            bMotor2LeftPlus(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_left_p25.png")
            bMotor2LeftPlus(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_left_p50.png")
            bMotor2LeftPlus(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_left_p75.png")
            bMotor2LeftPlus(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_left_p100.png")
            bMotor2LeftMinus(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_left_m0.png")
            bMotor2LeftMinus(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_left_m25.png")
            bMotor2LeftMinus(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_left_m50.png")
            bMotor2LeftMinus(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_left_m75.png")
            bMotor2LeftMinus(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_left_m100.png")

            bMotor2RightPlus(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_right_p0.png")
            bMotor2RightPlus(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_right_p25.png")
            bMotor2RightPlus(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_right_p50.png")
            bMotor2RightPlus(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_right_p75.png")
            bMotor2RightPlus(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_right_p100.png")
            bMotor2RightMinus(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_right_m0.png")
            bMotor2RightMinus(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_right_m25.png")
            bMotor2RightMinus(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_right_m50.png")
            bMotor2RightMinus(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_right_m75.png")
            bMotor2RightMinus(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2_right_m100.png")

            ' Index 0 is the off picture and index 1 the on picture, so a 0/1 switch state can be
            ' used directly as the index.
            bMicroswOnOff(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/microsw_off.png")
            bMicroswOnOff(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/microsw_on.png")

            bMicrosw2OnOff(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/microsw2_off.png")
            bMicrosw2OnOff(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/microsw2_on.png")

            ' The DIP switch images follow the same per-bit layout as the first sensor set, with
            ' bit positions 0 to 3 for on and off.
            bDipswOn(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/dipsw_on_0bit.png")
            bDipswOn(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/dipsw_on_1bit.png")
            bDipswOn(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/dipsw_on_2bit.png")
            bDipswOn(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/dipsw_on_3bit.png")
            bDipswOff(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/dipsw_off_0bit.png")
            bDipswOff(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/dipsw_off_1bit.png")
            bDipswOff(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/dipsw_off_2bit.png")
            bDipswOff(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/dipsw_off_3bit.png")

            ' Seven angle slots run from index 0 (the m90 file) through index 3 (the 0 file) to
            ' index 6 (the p90 file), in steps of 30 per index. For example, index 5 loads
            ' servo_p60.
            bServoAngle(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo_m90.png")
            bServoAngle(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo_m60.png")
            bServoAngle(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo_m30.png")
            bServoAngle(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo_0.png")
            bServoAngle(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo_p30.png")
            bServoAngle(5) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo_p60.png")
            bServoAngle(6) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo_p90.png")

            ' This array also has seven slots, so an index that fits bServoAngle fits here too.
            ' Slots 0 and 1 both load the m30 file, and slots 5 and 6 both load the p30 file.
            bServo2Angle(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo2_m30.png")
            bServo2Angle(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo2_m30.png")
            bServo2Angle(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo2_m15.png")
            bServo2Angle(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo2_0.png")
            bServo2Angle(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo2_p15.png")
            bServo2Angle(5) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo2_p30.png")
            bServo2Angle(6) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo2_p30.png")

            ' The LED images follow the per-bit on/off layout, with bit positions 0 to 3.
            bLedOn(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/led_on_0bit.png")
            bLedOn(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/led_on_1bit.png")
            bLedOn(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/led_on_2bit.png")
            bLedOn(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/led_on_3bit.png")
            bLedOff(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/led_off_0bit.png")
            bLedOff(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/led_off_1bit.png")
            bLedOff(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/led_off_2bit.png")
            bLedOff(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/led_off_3bit.png")

            ' Every direction array loaded from here down uses one index order, taken from the
            ' file names: 0 right, 1 bottom, 2 left, 3 top. bArrowNorm, bArrowYes, bArrowNo, bLine
            ' and bArrowFlowchart therefore all share one direction number.
            bArrowNone = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrownone.png")
            bArrowNorm(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrownormright.png")
            bArrowNorm(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrownormbottom.png")
            bArrowNorm(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrownormleft.png")
            bArrowNorm(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrownormtop.png")
            bArrowYes(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrowyesright.png")
            bArrowYes(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrowyesbottom.png")
            bArrowYes(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrowyesleft.png")
            bArrowYes(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrowyestop.png")
            bArrowNo(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrownoright.png")
            bArrowNo(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrownobottom.png")
            bArrowNo(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrownoleft.png")
            bArrowNo(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrownotop.png")

            bLine(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/lineright.png")
            bLine(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/linebottom.png")
            bLine(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/lineleft.png")
            bLine(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/linetop.png")

            bArrowFlowchart(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrow_flowchart_right.png")
            bArrowFlowchart(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrow_flowchart_bottom.png")
            bArrowFlowchart(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrow_flowchart_left.png")
            bArrowFlowchart(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/arrow_flowchart_top.png")

            bWhite = New Bitmap(My.Application.Info.DirectoryPath & "/picture/white.png")

            ' Both status labels start hidden. The second one still gets its text later in this
            ' method, so it has content ready when it is made visible.
            ToolStripStatusLabel1.Visible = False
            ToolStripStatusLabel2.Visible = False

            'ボタンアイコン
            bTransmit = New Bitmap(My.Application.Info.DirectoryPath & "/picture/transmit.png")
            ' The loaded image replaces the caption, and the text is cleared so that only the icon
            ' shows on the button.
            ButtonTransfer.Image = bTransmit
            ButtonTransfer.Text = ""
            bSimulator = New Bitmap(My.Application.Info.DirectoryPath & "/picture/simulator.png")
            ButtonSimulator.Image = bSimulator
            ButtonSimulator.Text = ""

        Catch
            ' This message is shown for any exception raised in the Try, not only for permission
            ' errors. End then stops the application at once, so nothing after this block runs.
            MessageBox.Show("このフォルダでは、実行する権限がありません。" & ControlChars.NewLine _
                & "アンインストールして、このフォルダ以外にインストールしてください。" & ControlChars.NewLine _
                & "例）c:\" & My.Application.Info.AssemblyName _
                , "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End Try
        '
        'パレットを登録
        '
        ReDim Buttons(15)
        ' Buttons maps array positions 0 to 15 to Button1 through Button16 in order. The loops
        ' below depend on this array holding all sixteen.
        Buttons(0) = Me.Button1
        Buttons(1) = Me.Button2
        Buttons(2) = Me.Button3
        Buttons(3) = Me.Button4
        Buttons(4) = Me.Button5
        Buttons(5) = Me.Button6
        Buttons(6) = Me.Button7
        Buttons(7) = Me.Button8
        Buttons(8) = Me.Button9
        Buttons(9) = Me.Button10
        Buttons(10) = Me.Button11
        Buttons(11) = Me.Button12
        Buttons(12) = Me.Button13
        Buttons(13) = Me.Button14
        Buttons(14) = Me.Button15
        Buttons(15) = Me.Button16

        ' Each palette button carries a block-type constant in its Tag. All sixteen share the same
        ' handlers and those handlers receive the button as sender, so the Tag is the value on
        ' each button that tells one palette entry from another. Buttons(15) carries DefNone.
        Buttons(0).Tag = DefStart
        Buttons(1).Tag = DefNop
        Buttons(2).Tag = DefLabel
        Buttons(3).Tag = DefJump
        Buttons(4).Tag = DefSensor
        Buttons(5).Tag = DefAnalog
        Buttons(6).Tag = DefMotor
        Buttons(7).Tag = DefServo
        Buttons(8).Tag = DefTimerSet
        Buttons(9).Tag = DefTimerCheck
        Buttons(10).Tag = DefTimerSleep
        Buttons(11).Tag = DefBeep
        Buttons(12).Tag = DefDipsw
        Buttons(13).Tag = DefMicrosw
        Buttons(14).Tag = DefLed
        Buttons(15).Tag = DefNone

        ' Five separate loops attach the same five handlers to every palette button. AddHandler
        ' does not check for duplicates, so running this code a second time would make each
        ' handler fire twice per event.
        Dim i As Integer
        For i = 0 To Buttons.Length - 1
            AddHandler Buttons(i).Click, AddressOf Buttons_Click
        Next
        For i = 0 To Buttons.Length - 1
            AddHandler Buttons(i).Paint, AddressOf Buttons_Paint
        Next
        For i = 0 To Buttons.Length - 1
            AddHandler Buttons(i).MouseDown, AddressOf Buttons_MouseDown
        Next
        For i = 0 To Buttons.Length - 1
            AddHandler Buttons(i).MouseMove, AddressOf Buttons_MouseMove
        Next
        For i = 0 To Buttons.Length - 1
            AddHandler Buttons(i).MouseUp, AddressOf Buttons_MouseUp
        Next

        'INIファイルを開く(ファイルの有無のチェックもする)
        ini_open()

        'プログラムを初期化
        mnu_new_Click(sender, e)

        'プログラムコンボBOX
        Dim combTableType As New DataTable("combTableType")

        ' A one-column DataTable named NAME holds six rows of display text taken from resources.
        ' Row order gives the combo index, so a saved value of 0 selects the String_Type0 text.
        combTableType.Columns.Add("NAME", GetType(String))
        combTableType.Rows.Add(My.Resources.String_Type0.ToString())
        combTableType.Rows.Add(My.Resources.String_Type1.ToString())
        combTableType.Rows.Add(My.Resources.String_Type2.ToString())
        combTableType.Rows.Add(My.Resources.String_Type3.ToString())
        combTableType.Rows.Add(My.Resources.String_Type4.ToString())
        combTableType.Rows.Add(My.Resources.String_Type5.ToString())
        ' DisplayMember and DataSource are set before SelectedIndex, because the combo box has no
        ' items until it is bound. Integer.Parse throws if sBODY_TYPE is empty or not numeric. A
        ' value outside 0 to 5, other than -1, makes the SelectedIndex setter throw. Neither case
        ' is inside a Try here.
        ComboBoxType.DisplayMember = "NAME"
        ComboBoxType.DataSource = combTableType
        ComboBoxType.SelectedIndex = Integer.Parse(sBODY_TYPE)

        '白黒反転
        If sSENSOR_NOT = "0" Then
            ' Only the exact string "0" selects white. Any other value, including an empty string,
            ' selects black.
            RadioButton_White.Checked = True
        Else
            RadioButton_Black.Checked = True
        End If

        'ラジコン走行時のPWM値
        If sRUN_PWM_R = "" Then sRUN_PWM_R = "30"
        ' An empty PWM setting is replaced with "30" in the variable itself, so later uses of the
        ' string also see the default. CInt then throws on any remaining non-numeric text. For
        ' example, "" becomes "30" and the box shows 30.
        If sRUN_PWM_L = "" Then sRUN_PWM_L = "30"
        ' The Integer result of CInt is converted back to text when assigned to the
        ' NumericUpDown's Text property.
        NumericUpDown_RUN_PWM_R.Text = CInt(sRUN_PWM_R)
        NumericUpDown_RUN_PWM_L.Text = CInt(sRUN_PWM_L)

        'タイトル表示
        TitleShow()

        ' ファイルパスを設定する
        CommonDialog1Open.InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\block_commander"
        ' The open and save dialogs both start in a block_commander folder under the user's
        ' Documents folder (SpecialFolder.Personal).
        CommonDialog1Save.InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\block_commander"
        'タイマー初期化
        Timer1.Interval = 1000 ' 1秒ごとに発生
        ' From here on, the Timer1 Tick handler runs every 1000 ms, starting while the form is
        ' still hidden.
        Timer1.Enabled = True  ' 有効化
        'PCの電源が入ったか？フラグ
        iMiconWrite = 0
        ' Both communication flags start at 0 before the timer's first tick can read them.
        iCommDataRecv = 0

        ' The voltage caption is set now, while its label is hidden, so it has text whenever it is
        ' made visible.
        ToolStripStatusLabel2.Text = My.Resources.String_Voltage.ToString()

        'USB変換ドライバが入っているか
        Try
            ' Any failure in this block, whether opening the registry or starting the script host,
            ' is swallowed by the empty Catch, and loading continues.
            Dim reg As RegistryKey
            ' The second argument, False, opens the key read-only. OpenSubKey returns Nothing when
            ' the key does not exist, and that is the only case that starts the install.
            reg = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Enum\FTDIBUS", False)
            If reg Is Nothing Then
                MessageBox.Show("USB変換ドライバーが入っていません。" & ControlChars.NewLine & "ドライバーをインストールします。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' WScript.exe runs uac_run.vbs with autoInputKey.vbs as its argument. Each path is
                ' wrapped in doubled quotes so that an install folder containing spaces still
                ' reaches the scripts as one argument.
                Dim app As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo("WScript.exe")
                '管理者に対応(Win7～)
                app.Arguments = """" & My.Application.Info.DirectoryPath & "\uac_run.vbs" & """" & " " & """" & My.Application.Info.DirectoryPath & "\autoInputKey.vbs" & """"
                ' Process.Start returns without waiting for the script, so the form finishes
                ' loading while the installer may still be running.
                System.Diagnostics.Process.Start(app)
            Else
                ' The key is closed only on the branch where it was actually opened.
                reg.Close()
            End If
        Catch
        End Try

        ' fLoadEnd is set after the combo box was bound and its index set, but before the explicit
        ' handler call below. Any code that tests this flag sees False during the binding events
        ' and True for that call.
        fLoadEnd = True

        'ホントはこの処理は不要だが、なぜかコンボBOXは最初の1回目だけうまくいかない
        '2回目以降は大丈夫
        ComboBoxType_SelectedIndexChanged(sender, e)

        'フォームを表示
        Me.Visible = True
    End Sub


End Class
