' Handles the main form's life-cycle and layout events. On activation it picks the block and arrow
' cell sizes, icon, block images, sensor masks and button images for the current sBODY_TYPE, then
' sizes Picture1 to a 20 by 20 grid from those sizes. Closing waits for iCommDataRecv to drop,
' stops Timer1, closes SerialPort1 and, while iEditState is 1, lets the user save or cancel before
' ini_save runs. Resizing lays Picture2, the scroll bars, both button rows and the bottom controls
' out from the client area. A left double-click opens the editor dialog for the block type at the
' current selection iX, iY and then sets iEditState to 1, which FormClosing later checks.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Win32

Partial Public Class main
    Inherits System.Windows.Forms.Form

#Region "Event Procedure"

    '起動
    Private Sub main_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The Activated event is raised each time the form becomes active, so this repaint and all
        ' the image loading below run again on every activation, not only at start-up.
        Me.Refresh()
        ' Each branch sets the four size fields, the icon, bBlock, bSelect and the button images
        ' for one body type. Case Else changes nothing, so Picture1 is sized from whatever
        ' DefBlockSize and DefArrowSize values are already held.
        Select Case sBODY_TYPE
            Case BODY_TYPE_MINI 'Block_Commander, Programing, other.
                ' Each grid cell is a 64 by 64 block followed by a 16 pixel arrow gap. The
                ' Picture1 size at the end of this handler is derived from these four values.
                DefBlockSizeX = 64
                DefBlockSizeY = 64
                DefArrowSizeX = 16
                DefArrowSizeY = 16
                sIconFilename = "\picture\block_commander.ico"
                ' Paths are built from the executable's folder, so the picture folder must sit
                ' beside the program. A missing file makes the Icon or Bitmap constructor throw,
                ' and this handler catches nothing.
                Me.Icon = New Icon(My.Application.Info.DirectoryPath & sIconFilename)
                bSelect = New Bitmap(My.Application.Info.DirectoryPath & "/picture/select.png")
                ' bBlock is indexed by block type code, as the trailing comments show. Slots 12
                ' and 14 are not assigned in any branch here.
                bBlock(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/none.png")                     '0:
                bBlock(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/start.png")                    '1:start
                bBlock(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/nop.png")                      '2:nop
                bBlock(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/label.png")                    '3:label
                bBlock(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/jump.png")                     '4:jumpbit
                bBlock(5) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor.png")                   '5:sensorbit
                bBlock(11) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/microsw.png")                 '11:micro switch
                bBlock(15) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor.png")                  '15:sensorbit(ana)
                bBlock(6) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor.png")                    '6:motor
                bBlock(13) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo.png")                   '13:Servo
                bBlock(7) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timerset.png")                  '7:timer_set
                bBlock(8) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timercheck.png")               '8:timer_check
                bBlock(9) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timersleep.png")                '9:timer_sleep
                bBlock(10) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/beep.png")                    '10:beep
                ' Four sensor mask images, indexed 0 to 3. The MC and OMNI branches do not assign
                ' bSensorMask, so those keep whatever was loaded before.
                bSensorMask(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_mask_0bit.png")
                bSensorMask(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_mask_1bit.png")
                bSensorMask(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_mask_2bit.png")
                bSensorMask(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_mask_3bit.png")
                bTransmit = New Bitmap(My.Application.Info.DirectoryPath & "/picture/transmit_mini.png")
                ' The bitmap is kept in bTransmit as well as set on the button, so the field and
                ' the button show the same image.
                ButtonTransfer.Image = bTransmit
                bSimulator = New Bitmap(My.Application.Info.DirectoryPath & "/picture/simulator_mini.png")
                ButtonSimulator.Image = bSimulator

                ' Buttons 11, 13, 14, 7 and 5 change visibility per body type. This branch shows
                ' all five, as MC and OMNI do.
                Buttons(11).Visible = True
                Buttons(13).Visible = True
                Buttons(14).Visible = True
                Buttons(7).Visible = True
                Buttons(5).Visible = True
            ' The flowchart variant uses a 1 pixel arrow gap, so blocks nearly touch. Picture1
            ' becomes (64 + 1) * 20 + 1 = 1301 pixels wide instead of 1616.
            Case BODY_TYPE_RACERF 'Block_Commander, Programing, Racer-A3RoadFollower.
                DefBlockSizeX = 64
                DefBlockSizeY = 64
                DefArrowSizeX = 1
                DefArrowSizeY = 1
                sIconFilename = "\picture\block_commander_racer.ico"
                Me.Icon = New Icon(My.Application.Info.DirectoryPath & sIconFilename)
                bSelect = New Bitmap(My.Application.Info.DirectoryPath & "/picture/select_flowchart.png")
                bBlock(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/none_flowchart.png")                    '0:
                bBlock(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/start_flowchart.png")                   '1:start
                bBlock(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/nop_flowchart.png")                     '2:nop
                bBlock(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/label_flowchart.png")                   '3:label
                bBlock(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/jump_flowchart.png")                    '4:jumpbit
                bBlock(5) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_flowchart.png")                  '5:sensorbit
                ' Same image as the micro switch slot in the MINI and RACER branches. The block
                ' and select images around it are the _flowchart versions.
                bBlock(11) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/microsw.png")
                bBlock(15) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_flowchart.png")                 '15:sensorbit(ana)
                bBlock(6) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_flowchart.png")                   '6:motor
                bBlock(13) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo2.png")                           '13:Servo
                bBlock(7) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timerset_flowchart.png")                '7:timer_set
                bBlock(8) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timercheck_flowchart.png")              '8:timer_check
                bBlock(9) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timersleep_flowchart.png")              '9:timer_sleep
                bBlock(10) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/beep_flowchart.png")                   '10:beep
                bSensorMask(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_mask_0bit.png")
                bSensorMask(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_mask_1bit.png")
                bSensorMask(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_mask_2bit.png")
                bSensorMask(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_mask_3bit.png")
                bTransmit = New Bitmap(My.Application.Info.DirectoryPath & "/picture/transmit.png")
                ButtonTransfer.Image = bTransmit
                bSimulator = New Bitmap(My.Application.Info.DirectoryPath & "/picture/simulator.png")
                ButtonSimulator.Image = bSimulator

                ' This body type hides all five buttons that the MINI branch shows.
                Buttons(11).Visible = False
                Buttons(13).Visible = False
                Buttons(14).Visible = False
                Buttons(7).Visible = False
                Buttons(5).Visible = False
            ' Same 64/16 sizes as MINI, but with the racer sensor and motor images and the larger
            ' transmit and simulator images.
            Case BODY_TYPE_RACER 'Block_Commander, Racer-A3RoadFollower.
                DefBlockSizeX = 64
                DefBlockSizeY = 64
                DefArrowSizeX = 16
                DefArrowSizeY = 16
                sIconFilename = "\picture\block_commander_racer.ico"
                Me.Icon = New Icon(My.Application.Info.DirectoryPath & sIconFilename)
                bSelect = New Bitmap(My.Application.Info.DirectoryPath & "/picture/select.png")
                bBlock(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/none.png")                    '0:
                bBlock(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/start.png")                   '1:start
                bBlock(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/nop.png")                     '2:nop
                bBlock(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/label.png")                   '3:label
                bBlock(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/jump.png")                    '4:jumpbit
                bBlock(5) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer.png")           '5:sensorbit
                bBlock(11) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/microsw.png")               '11:micro switch
                bBlock(15) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer.png")          '15:sensorbit(ana)
                bBlock(6) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_racer.png")             '6:motor
                bBlock(13) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo2.png")                 '13:Servo
                bBlock(7) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timerset.png")               '7:timer_set
                bBlock(8) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timercheck.png")              '8:timer_check
                bBlock(9) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timersleep.png")              '9:timer_sleep
                bBlock(10) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/beep.png")                   '10:beep
                bSensorMask(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_mask_0bit.png")
                bSensorMask(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_mask_1bit.png")
                bSensorMask(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_mask_2bit.png")
                bSensorMask(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_mask_3bit.png")
                bTransmit = New Bitmap(My.Application.Info.DirectoryPath & "/picture/transmit.png")
                ButtonTransfer.Image = bTransmit
                bSimulator = New Bitmap(My.Application.Info.DirectoryPath & "/picture/simulator.png")
                ButtonSimulator.Image = bSimulator

                ' Of the five toggled buttons, only Buttons(5) stays visible for this body type.
                Buttons(11).Visible = False
                Buttons(13).Visible = False
                Buttons(14).Visible = False
                Buttons(7).Visible = False
                Buttons(5).Visible = True
            ' Same as the RACER branch except for the sensor_racer_advance image in slots 5 and
            ' 15, and Buttons(7) being visible.
            Case BODY_TYPE_RACERA 'Block_Commander, Racer-A4AnalogFollower, Racer-A3RoadFollower.
                DefBlockSizeX = 64
                DefBlockSizeY = 64
                DefArrowSizeX = 16
                DefArrowSizeY = 16
                sIconFilename = "\picture\block_commander_racer.ico"
                Me.Icon = New Icon(My.Application.Info.DirectoryPath & sIconFilename)
                bSelect = New Bitmap(My.Application.Info.DirectoryPath & "/picture/select.png")
                bBlock(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/none.png")                    '0:
                bBlock(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/start.png")                   '1:start
                bBlock(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/nop.png")                     '2:nop
                bBlock(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/label.png")                   '3:label
                bBlock(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/jump.png")                    '4:jumpbit
                bBlock(5) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_advance.png")    '5:sensorbit
                bBlock(11) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/microsw.png")                '11:micro switch
                bBlock(15) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_advance.png")   '15:sensorbit(ana)
                bBlock(6) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor_racer.png")             '6:motor
                bBlock(13) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo2.png")                 '13:Servo
                bBlock(7) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timerset.png")               '7:timer_set
                bBlock(8) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timercheck.png")              '8:timer_check
                bBlock(9) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timersleep.png")              '9:timer_sleep
                bBlock(10) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/beep.png")                   '10:beep
                bSensorMask(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_mask_0bit.png")
                bSensorMask(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_mask_1bit.png")
                bSensorMask(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_mask_2bit.png")
                bSensorMask(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor_racer_mask_3bit.png")
                bTransmit = New Bitmap(My.Application.Info.DirectoryPath & "/picture/transmit.png")
                ButtonTransfer.Image = bTransmit
                bSimulator = New Bitmap(My.Application.Info.DirectoryPath & "/picture/simulator.png")
                ButtonSimulator.Image = bSimulator

                Buttons(11).Visible = False
                Buttons(13).Visible = False
                Buttons(14).Visible = False
                ' Buttons 7 and 5 are shown here, while 11, 13 and 14 stay hidden.
                Buttons(7).Visible = True
                Buttons(5).Visible = True
            ' Loads the sensor2 and microsw2 images and sets no sensor masks. It shows all five
            ' toggled buttons.
            Case BODY_TYPE_MC 'Block_Commander, Programing, Racer-A1LineTracer, other.
                DefBlockSizeX = 64
                DefBlockSizeY = 64
                DefArrowSizeX = 16
                DefArrowSizeY = 16
                sIconFilename = "\picture\block_commander.ico"
                Me.Icon = New Icon(My.Application.Info.DirectoryPath & sIconFilename)
                bSelect = New Bitmap(My.Application.Info.DirectoryPath & "/picture/select.png")
                bBlock(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/none.png")                     '0:
                bBlock(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/start.png")                    '1:start
                bBlock(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/nop.png")                      '2:nop
                bBlock(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/label.png")                    '3:label
                bBlock(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/jump.png")                     '4:jumpbit
                bBlock(5) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2.png")                  '5:sensorbit
                bBlock(11) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/microsw2.png")                '11:micro switch
                bBlock(15) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2.png")                 '15:sensorbit(ana)
                bBlock(6) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor.png")                    '6:motor
                bBlock(13) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo.png")                   '13:Servo
                bBlock(7) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timerset.png")                  '7:timer_set
                bBlock(8) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timercheck.png")               '8:timer_check
                bBlock(9) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timersleep.png")                '9:timer_sleep
                bBlock(10) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/beep.png")                    '10:beep
                bTransmit = New Bitmap(My.Application.Info.DirectoryPath & "/picture/transmit_mini.png")
                ButtonTransfer.Image = bTransmit
                bSimulator = New Bitmap(My.Application.Info.DirectoryPath & "/picture/simulator_mini.png")
                ButtonSimulator.Image = bSimulator

                Buttons(11).Visible = True
                Buttons(13).Visible = True
                Buttons(14).Visible = True
                Buttons(7).Visible = True
                Buttons(5).Visible = True
            ' Same as the MC branch except that slot 6 uses motor2.png.
            Case BODY_TYPE_OMNI 'Block_Commander, Programing, Racer-A2Sumo.
                DefBlockSizeX = 64
                DefBlockSizeY = 64
                DefArrowSizeX = 16
                DefArrowSizeY = 16
                sIconFilename = "\picture\block_commander.ico"
                Me.Icon = New Icon(My.Application.Info.DirectoryPath & sIconFilename)
                bSelect = New Bitmap(My.Application.Info.DirectoryPath & "/picture/select.png")
                bBlock(0) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/none.png")                     '0:
                bBlock(1) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/start.png")                    '1:start
                bBlock(2) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/nop.png")                      '2:nop
                bBlock(3) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/label.png")                    '3:label
                bBlock(4) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/jump.png")                     '4:jumpbit
                bBlock(5) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2.png")                  '5:sensorbit
                bBlock(11) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/microsw2.png")                '11:micro switch
                bBlock(15) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/sensor2.png")                 '15:sensorbit(ana)
                bBlock(6) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/motor2.png")                   '6:motor
                bBlock(13) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/servo.png")                   '13:Servo
                bBlock(7) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timerset.png")                  '7:timer_set
                bBlock(8) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timercheck.png")               '8:timer_check
                bBlock(9) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/timersleep.png")                '9:timer_sleep
                bBlock(10) = New Bitmap(My.Application.Info.DirectoryPath & "/picture/beep.png")                    '10:beep
                bTransmit = New Bitmap(My.Application.Info.DirectoryPath & "/picture/transmit_mini.png")
                ButtonTransfer.Image = bTransmit
                bSimulator = New Bitmap(My.Application.Info.DirectoryPath & "/picture/simulator_mini.png")
                ButtonSimulator.Image = bSimulator

                Buttons(11).Visible = True
                Buttons(13).Visible = True
                Buttons(14).Visible = True
                Buttons(7).Visible = True
                Buttons(5).Visible = True
            ' Unknown body types keep all previously loaded images, sizes and button states.
            Case Else
        End Select
        ' Twenty blocks, each followed by one arrow gap, plus one leading gap. For 64 and 16 this
        ' gives (64 + 16) * 20 + 16 = 1616 pixels, and the same formula sets the height.
        Picture1.Width = (DefBlockSizeX + DefArrowSizeX) * 20 + DefArrowSizeX
        Picture1.Height = (DefBlockSizeY + DefArrowSizeY) * 20 + DefArrowSizeY
    End Sub

    '初期表示
    Private Sub main_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Counter for the message-pumping loop below.
        Dim i As Integer
        'short wait
        For i = 0 To 50000 - 1
            ' Calling DoEvents 50000 times lets pending paint and other messages be processed
            ' before the status labels appear. How long this takes depends on the machine and the
            ' message load, not on a timer.
            System.Windows.Forms.Application.DoEvents()
        Next i

        ' The status labels appear only after that pump has run.
        ToolStripStatusLabel1.Visible = True
        ToolStripStatusLabel2.Visible = True

        Exit Sub
    End Sub

    'FormClosing
    Private Sub main_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Holds the MsgBox result as an Integer so it can be compared with the MsgBoxResult
        ' values.
        Dim result As Integer

        'wait
        While iCommDataRecv = 1
            ' Spins while iCommDataRecv is 1, pumping messages so that other handlers can run and
            ' clear it. If it never returns to a value other than 1, the form cannot finish
            ' closing.
            System.Windows.Forms.Application.DoEvents()
        End While
        ' Timer1 is stopped before the port closes. Both cancel paths below enable it again,
        ' because the form stays open.
        Timer1.Enabled = False

        'COM port close
        If SerialPort1.IsOpen = True Then
            ' The port is closed before the save question is asked. On a cancelled close the form
            ' stays open, but this port remains closed.
            SerialPort1.Close()
        End If

        'edit?
        If iEditState = 1 Then
            'YES/NO/CANCEL
            result = MsgBox(My.Resources.String3.ToString, MsgBoxStyle.YesNoCancel)
            ' Any other result, which is No, falls through to ini_save without saving the
            ' program.
            If result = MsgBoxResult.Yes Then              'YES(SAVE)
                ' Runs the menu's save handler directly. If iEditState is still 1 when it returns,
                ' the save did not complete, so closing is cancelled. Otherwise execution falls
                ' through to ini_save.
                mnu_save_Click(sender, e)
                'check save
                If iEditState = 1 Then
                    ' Setting e.Cancel keeps the form open. Timer1 is turned back on to match the
                    ' form still running.
                    e.Cancel = True
                    Timer1.Enabled = True
                    Exit Sub
                End If
            ElseIf result = MsgBoxResult.Cancel Then          'CANCEL
                ' Cancel in the dialog aborts the close in the same way as an unfinished save.
                ' ini_save is skipped.
                e.Cancel = True
                Timer1.Enabled = True
                Exit Sub
            End If
            'NO
        End If

        'ini save
        ini_save()
        Exit Sub
    End Sub

    'main_Resize
    Private Sub main_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'window minimum?
        If Me.ClientRectangle.Width = 0 Or Me.ClientRectangle.Height = 0 Then
            ' A minimised window reports a zero-sized client area. Returning here keeps the layout
            ' below from computing sizes out of zero.
            Exit Sub
        End If

        'picture #2 Left,Top,Width,Height
        Picture2.Left = 0
        ' Picture2 is the visible viewport and starts just below the menu bar.
        Picture2.Top = MainMenu1.Height
        ' Leaves room on the right for VScroll1. A negative result, when the window is narrower
        ' than the scroll bar, keeps the previous width.
        Dim w As Integer = Me.ClientRectangle.Width - VScroll1.Width
        If w >= 0 Then
            Picture2.Width = w
        End If
        ' Subtracts the menu, the horizontal bar, the status strip, two button rows plus 15, and
        ' 40 for the bottom controls. With client 700, menu 24, hscroll 17, status 22 and button
        ' 23: 700 - 24 - 17 - 22 - 61 - 40 = 536.
        Dim h As Integer = Me.ClientRectangle.Height - MainMenu1.Height - HScroll1.Height - StatusStrip1.Height - ((Button1.Height * 2) + 15) - 40
        If h >= 0 Then
            Picture2.Height = h
        End If

        'HScroll1 Left,Top,Width
        HScroll1.Left = Picture2.Left
        ' HScroll1 sits directly under the viewport and matches its width.
        HScroll1.Top = Picture2.Top + Picture2.Height
        HScroll1.Width = Picture2.Width

        'VScroll1 Left,Top,Height
        VScroll1.Left = Picture2.Left + Picture2.Width
        ' VScroll1 sits to the right of the viewport with the same top and height.
        VScroll1.Top = Picture2.Top
        VScroll1.Height = Picture2.Height

        'StatusStrip1
        ToolStripStatusLabel2.Width = Me.Width - 800 + 550

        'Picture1 > Picture2 ? HScroll visible: invisible
        If Picture1.Width > Picture2.Width Then
            ' The horizontal bar is shown only when the full grid in Picture1 is wider than the
            ' viewport. VScroll1 visibility is not changed here.
            HScroll1.Visible = True
        Else
            HScroll1.Visible = False
        End If

        'Button 1(up2),3(down2),5(right2),7(left2),9(movestart2),11(moveend),13(copy),15(paste),37(rec)
        Dim y As Integer = Me.ClientRectangle.Height - StatusStrip1.Height - ((Button1.Height * 2) + 2) - 40
        Button1.Top = y
        Button3.Top = y
        Button5.Top = y
        Button7.Top = y
        Button9.Top = y
        Button11.Top = y
        Button13.Top = y
        Button15.Top = y
        ButtonCopy.Top = y
        ButtonPaste.Top = y
        ' The transfer and simulator buttons sit 6 pixels lower than the upper row, and the
        ' simulator button is aligned to the transfer button.
        ButtonTransfer.Top = y + 6
        ButtonSimulator.Top = ButtonTransfer.Top


        'Button 2(up),4(down),6(right),8(left),10(movestart),12(movend),14(cut),16(delete)
        y = Me.ClientRectangle.Height - StatusStrip1.Height - (Button1.Height + 2) - 40
        ' The lower row's y is exactly one Button1 height below the upper row's, since (2h + 2) -
        ' (h + 2) = h. With the numbers above it is 613, so the rows touch.
        Button2.Top = y
        Button4.Top = y
        Button6.Top = y
        Button8.Top = y
        Button10.Top = y
        Button12.Top = y
        Button14.Top = y
        Button16.Top = y
        ButtonCut.Top = y
        ButtonDelete.Top = y

        'Label_Type ,Combo_type
        y = Me.ClientRectangle.Height - 51
        ' The bottom controls hang a fixed 51 pixels above the client bottom. The combo box is
        ' raised 4 pixels and the group boxes 16 pixels so that their contents line up with the
        ' labels.
        Label_Type.Top = y
        ComboBoxType.Top = y - 4

        'Label_Line, Groupbox_line Inc. 10-Lines
        Label_Line.Top = y
        ' GroupBox_Line holds the line controls and moves with Label_Line.
        GroupBox_Line.Top = y - 16

        'Label_MaxPwm, Groupbox_Pwm Inc. MaxPwmA,B,C,D
        Label_MaxPwm.Top = y
        ' GroupBox_Pwm holds the MaxPwm controls and is positioned like GroupBox_Line.
        GroupBox_Pwm.Top = y - 16

        Exit Sub
    End Sub

    'Picture1.MouseDoubleClick
    '  Launch block parameter each classes.
    Private Sub Picture1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDoubleClick
        ' Only a left double-click opens an editor; right and middle clicks are ignored.
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If

        ' Uses the current selection iX, iY, not the mouse position in e, so the cell edited is
        ' whatever is selected when the double-click arrives. Each dialog is modal, so the flag
        ' below is set only after it closes.
        Select Case iType(iX, iY)
            ' An empty cell opens nothing, yet iEditState is still set to 1 after the Select.
            Case DefNone
                'none
            Case DefStart
                'start
                start.ShowDialog()
            ' Opens the dialog for a nop block.
            Case DefNop
                'nop
                NopForm.ShowDialog()
            Case DefLabel
                'label
                label.ShowDialog()
            Case DefJump
                'jump if
                JumpForm.ShowDialog()
            ' DefSensor opens the digital sensor dialog, while DefAnalog below has its own dialog.
            Case DefSensor
                'sensor
                sensor.ShowDialog()
            Case DefMotor
                'motor
                motor.ShowDialog()
            Case DefTimerSet
                'timer set
                timerset.ShowDialog()
            Case DefTimerCheck
                'timer check
                timercheck.ShowDialog()
            Case DefTimerSleep
                'timer sleep
                timersleep.ShowDialog()
            Case DefBeep
                'beep
                BeepForm.ShowDialog()
            Case DefMicrosw
                'microsw
                microsw.ShowDialog()
            ' DefDipsw and DefLed open their own dialogs like the other types.
            Case DefDipsw
                'dipsw
                dipsw.ShowDialog()
            Case DefServo
                'servo
                servo.ShowDialog()
            Case DefLed
                'led
                LedEditForm.ShowDialog()
            ' The analog sensor dialog, for inputs AD0 to AD3.
            Case DefAnalog
                'analog sensor AD0 to AD3
                analog.ShowDialog()
            ' Unknown type codes open nothing but still mark the program as edited.
            Case Else
        End Select

        'setting Edit = changed
        iEditState = 1

        Exit Sub
    End Sub


#End Region

End Class
