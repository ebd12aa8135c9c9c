
''' <summary>
''' The robot stand-in (stubs/robot) on COM{n} in the folder where the program runs: socat's pty pair,
''' one end linked as COM{n}, the robot on the other end unless silent (a robot that answers nothing).
''' </summary>
Class Robot
    Implements IDisposable
    ''' <summary>
    ''' n picks every name this robot uses: COM{n}, robot{n}.txt, program{n}.bin and robot{n}.tty,
    ''' all relative to the current folder.
    ''' </summary>
    Private ReadOnly n As Integer
    ''' <summary>
    ''' Dispose stops these in list order, and the robot process is inserted at the front so it goes
    ''' before the socat link it talks on.
    ''' </summary>
    Private ReadOnly parts As New List(Of Process)

    Sub New(ByVal n As Integer, ByVal state As String, Optional ByVal silent As Boolean = False)
        Me.n = n
        ' The state file exists before the robot is started with its name; tests rewrite it while
        ' running to change what the robot reports.
        File.WriteAllText(StateFile, state)
        ' Removing an old program file means any program file read afterwards comes from this run.
        File.Delete(ProgramFile)
        ' socat joins two pseudo-terminals, linking one to COM{n} and the other to robot{n}.tty;
        ' raw mode with echo off passes bytes unchanged.
        parts.Add(Start("socat", "pty,raw,echo=0,link=COM" & n & " pty,raw,echo=0,link=" & Tty))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' socat creates the links only after it starts, so this waits up to 5 s in 20 ms steps and
        ' then goes on regardless.
        While Not (File.Exists("COM" & n) AndAlso File.Exists(Tty)) AndAlso sw.ElapsedMilliseconds < 5000
            Thread.Sleep(20)
        End While
        If Not silent Then parts.Insert(0, Start("./robot", Tty & " " & StateFile & " " & ProgramFile))
    End Sub

    ReadOnly Property StateFile As String
        Get
            Return "robot" & n & ".txt"
        End Get
    End Property

    ReadOnly Property ProgramFile As String
        Get
            Return "program" & n & ".bin"
        End Get
    End Property

    Private ReadOnly Property Tty As String
        Get
            Return "robot" & n & ".tty"
        End Get
    End Property

    Private Shared Function Start(ByVal file As String, ByVal args As String) As Process
        ' Starting the file directly rather than through the shell lets ./robot and the link names
        ' resolve against the test's current folder, which the child inherits.
        Return Process.Start(New ProcessStartInfo(file, args) With {.UseShellExecute = False})
    End Function

    ''' <summary>For a silent robot: answers each command line found in replies with its reply, on a thread of its own, until the link goes.</summary>
    Sub Answer(ByVal replies As Dictionary(Of String, String))
        ' Opens the robot end of the link itself, which is why a silent Robot, with no robot
        ' process on that end, is the one to use.
        Dim t As New Thread(Sub()
                                Try
                                    Using link As New FileStream(Tty, FileMode.Open, FileAccess.ReadWrite), r As New StreamReader(link)
                                        Do
                                            ' ReadLine blocks until a line end arrives; a command
                                            ' missing from replies gets no answer at all.
                                            Dim line As String = r.ReadLine()
                                            ' At end of stream line is Nothing, so ContainsKey
                                            ' throws and the empty Catch ends the thread; a read
                                            ' error after Dispose removes the link ends it the
                                            ' same way.
                                            If replies.ContainsKey(line) Then
                                                Dim b() As Byte = Text.Encoding.ASCII.GetBytes(replies(line))
                                                ' Replies go out as ASCII with no line end added, so
                                                ' each reply value carries its own, as the tests'
                                                ' vbCrLf entries do.
                                                link.Write(b, 0, b.Length)
                                                link.Flush()
                                            End If
                                        Loop
                                    End Using
                                Catch
                                End Try
                            End Sub)
        ' A background thread cannot keep the test process alive if the link never closes.
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>Stops the robot and socat and takes the links away, as unplugging the cable does.</summary>
    Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In parts
            If Not p.HasExited Then p.Kill()
            ' Waiting for each exit before deleting the links leaves no process holding them, so a
            ' new Robot can reuse the same n at once.
            p.WaitForExit()
            p.Dispose()
        Next
        File.Delete("COM" & n)
        File.Delete(Tty)
    End Sub
End Class

Module RobotUi
    ''' <summary>Pumps until the status bar's text contains part, or 15 s pass; returns the text.</summary>
    Function WaitStatus(ByVal f As main, ByVal part As String) As String
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' Rereads ToolStripStatusLabel2 on every pass; on timeout the current text is still
        ' returned, so a failing assertion shows what was there.
        While Not f.ToolStripStatusLabel2.Text.Contains(part) AndAlso sw.ElapsedMilliseconds < 15000
            Ui.Pump(50)
        End While
        Return f.ToolStripStatusLabel2.Text
    End Function

    ''' <summary>Empties the 20x20 grid of blocks.</summary>
    Sub ClearGrid()
        ' Every grid array, iSel included, is cleared whole because they are shared module state,
        ' so no block from an earlier test reaches a transfer.
        For Each a As Integer(,) In {iType, iYes, iNo, iData1, iData2, iSel}
            Array.Clear(a, 0, a.Length)
        Next
    End Sub
End Module

Public Class LiveSensorTests
    <Fact>
    Sub StatusBarShowsTheRobotsSensorsAndFollowsThem()
        Dim seen(2) As String
        Dim kept As Boolean
        Ui.Run(Sub()
                   ' The .ini names COM1 with automatic search on (sixth field 1) while the robot
                   ' sits on COM3, so the status fills only if the search finds it; body type 1
                   ' shows the sensor readings after the voltage.
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "1", "512")
                   Dim f As main
                   ' The eight sensor values map to bit7 down to bit0 in the expected text: 100
                   ' becomes bit7=100% and 5 becomes bit0=5%.
                   Using robot As New Robot(3, "sensors 100 45 7 0 12 30 99 5" & vbLf & "battery 4.8")
                       f = Ui.StartMain()
                       seen(0) = WaitStatus(f, "bit0")
                       ' Rewriting the state while connected checks that the status follows new
                       ' readings, not only the first.
                       File.WriteAllText(robot.StateFile, "sensors 0 0 0 0 60 70 80 90" & vbLf & "battery 4.2")
                       seen(1) = WaitStatus(f, "4.2V")
                   End Using
                   ' Once Dispose unplugs the robot, the status must fall back to the bare voltage
                   ' label resource.
                   seen(2) = WaitStatus(f, pblock.My.Resources.String_Voltage)
                   ' A robot that answers each poll with a bare line end.
                   Using bare As New Robot(3, "", silent:=True)
                       bare.Answer(New Dictionary(Of String, String) From {{"A", vbCrLf}})
                       Dim sw As Stopwatch = Stopwatch.StartNew()
                       ' Waits up to 15 s for the program to reopen a port on its own after the
                       ' unplug.
                       While Not f.SerialPort1.IsOpen AndAlso sw.ElapsedMilliseconds < 15000
                           Ui.Pump(50)
                       End While
                       ' After 2.5 s of blank answers the port must still be open, so a bare line
                       ' end is not taken as a lost link.
                       Ui.Pump(2500)
                       kept = f.SerialPort1.IsOpen
                   End Using
                   f.Close()
               End Sub)
        Assert.True(kept)
        Assert.Equal(pblock.My.Resources.String85 & "4.8V " & pblock.My.Resources.String88 & "bit7=100% bit6=45% bit5=7% bit4=0% bit3=12% bit2=30% bit1=99% bit0=5% ", seen(0))
        Assert.Equal(pblock.My.Resources.String85 & "4.2V bit7=0% bit6=0% bit5=0% bit4=0% bit3=60% bit2=70% bit1=80% bit0=90% ", seen(1))
        Assert.Equal(pblock.My.Resources.String_Voltage, seen(2))
    End Sub
End Class

Public Class ComPortTests
    <Fact>
    Sub AutomaticSearchFindsTheRobotAndOptionsSetTheOpenedPort()
        Dim seen(1) As String
        Ui.Run(Sub()
                   ' Body type 5 shows the voltage alone.
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "5", "512")
                   ' Both robots answer at once; the first voltage shown must be COM3's 4.1V, and
                   ' 4.6V appears only after the options fix port 7.
                   Using low As New Robot(3, "battery 4.1"), high As New Robot(7, "battery 4.6")
                       Dim f As main = Ui.StartMain()
                       ' Waiting for "V " takes the first voltage shown, whichever port gave it;
                       ' the expected 4.1V is what pins it to COM3.
                       seen(0) = WaitStatus(f, "V ")
                       ' Registered before the menu click because the dialog is modal and the
                       ' click returns only after it closes.
                       Ui.WhenShown(Of opt)(Sub(d)
                                                d.CheckBox_ComAuto.Checked = False
                                                d.NumericUpDown_Comport.Value = 7
                                                d.CommandOk.PerformClick()
                                            End Sub)
                       f.mnu_option.PerformClick()
                       seen(1) = WaitStatus(f, "4.6V")
                       f.Close()
                   End Using
               End Sub)
        Assert.Equal(pblock.My.Resources.String85 & "4.1V ", seen(0))
        Assert.Equal(pblock.My.Resources.String85 & "4.6V " & pblock.My.Resources.String88, seen(1))
    End Sub
End Class

Public Class TransferTests
    <Fact>
    Sub TransferSendsTheGridAndSettingsToTheRobot()
        Dim checkText As String = Nothing
        Dim progress As Integer
        Dim received() As Byte = Nothing
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "40", "35", "1", "1", "1", "1.45", "2.10", "3", "700")
                   Using robot As New Robot(3, "")
                       Dim f As main = Ui.StartMain()
                       ' Clearing after the window starts leaves only the blocks set here in the
                       ' grid.
                       ClearGrid()
                       ' No start block, and the motor's arrow points at an empty cell.
                       iType(0, 1) = DefSensor : iYes(0, 1) = 3 : iNo(0, 1) = 1 : iData1(0, 1) = &HF : iData2(0, 1) = 3
                       iType(0, 2) = DefMotor : iYes(0, 2) = 0 : iData1(0, 2) = &H12345678 : iData2(0, 2) = -2
                       Ui.AnswerBox(DialogResult.OK, Sub(t) checkText = t)
                       ' The first click meets the grid check, and the box's text is kept for the
                       ' String6 and String9 assertions.
                       f.ButtonTransfer.PerformClick()
                       ' A start block plus the motor's iYes changed from 0 to 3 passes the check,
                       ' so the second click transfers.
                       iType(0, 0) = DefStart : iYes(0, 0) = 1
                       iYes(0, 2) = 3
                       Dim tf As transfer = Nothing
                       ' The transfer dialog is caught when shown so its progress bar can still be
                       ' read after the click returns.
                       Ui.WhenShown(Of transfer)(Sub(d) tf = d)
                       f.ButtonTransfer.PerformClick()
                       progress = tf.ProgressBar_Transfer.Value
                       ' The program file named to the robot process is read as what the robot
                       ' received.
                       received = File.ReadAllBytes(robot.ProgramFile)
                       f.Close()
                   End Using
               End Sub)
        Assert.Contains(pblock.My.Resources.String6, checkText)
        Assert.Contains(pblock.My.Resources.String9, checkText)
        Assert.Equal(100, progress)
        ' 114 packets of 32 bytes: the settings header, 400 blocks of 9 bytes, 16 bytes of padding.
        Dim expected(114 * 32 - 1) As Byte
        ' Each header value is a 16-bit little-endian number taken from the .ini in order,
        ' skipping the port and sixth field: 1.45 and 2.10 become 145 and 210, and 700 = 2*256 +
        ' 188 gives 188, 2.
        Array.Copy(New Byte() {40, 0, 35, 0, 1, 0, 1, 0, 145, 0, 210, 0, 3, 0, 188, 2}, expected, 16)
        ' A block's first byte is its kind plus iYes*16 plus iNo*64, so the start block with iYes
        ' 1 gives 1 + 16.
        expected(32) = 1 + 1 * 16
        ' Block (i, j) lands at byte 32 + (i + 20*j)*9, so (0,1) starts at 212. Its data bytes
        ' interleave iData1 and iData2 low byte first: &HF and 3, then zeros.
        Array.Copy(New Byte() {5 + 3 * 16 + 1 * 64, &HF, 3, 0, 0, 0, 0, 0, 0}, 0, expected, 32 + 20 * 9, 9)
        ' The same interleave puts &H12345678 as 78 56 34 12 between the bytes of -2, FE FF FF FF.
        Array.Copy(New Byte() {6 + 3 * 16, &H78, &HFE, &H56, &HFF, &H34, &HFF, &H12, &HFF}, 0, expected, 32 + 40 * 9, 9)
        Assert.Equal(expected, received)
    End Sub

    <Fact>
    Sub SilentRobotAsksForFirmwareAndRefusedPacketIsATransferError()
        Dim question As String = Nothing, failure As String = Nothing, notErased As String = Nothing
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "0", "512")
                   Dim f As main = Ui.StartMain()
                   ClearGrid()
                   iType(0, 0) = DefStart : iYes(0, 0) = 2
                   Using silent As New Robot(3, "", silent:=True)
                       ' A silent robot answers nothing, so a question box comes up; its text is
                       ' kept, No is answered, and only then is a cancel queued for the transfer
                       ' dialog that follows.
                       Ui.AnswerBox(DialogResult.No, Sub(t)
                                                         question = t
                                                         Ui.WhenShown(Of transfer)(Sub(d) d.CommandCancel.PerformClick())
                                                     End Sub)
                       f.ButtonTransfer.PerformClick()
                   End Using
                   ' Room for two packets of the 114.
                   Using small As New Robot(3, "memory 64")
                       ' This robot refuses a packet once its room is full, and the box text is
                       ' expected to start with the code (11).
                       Ui.AnswerBox(DialogResult.OK, Sub(t) failure = t)
                       f.ButtonTransfer.PerformClick()
                   End Using
                   ' A robot that answers the erase with a bare line end.
                   Using bare As New Robot(3, "", silent:=True)
                       ' V gets a version line so the program goes on to E, whose bare line-end
                       ' answer must end the transfer with the box whose text is kept.
                       bare.Answer(New Dictionary(Of String, String) From {{"V", "V1.0" & vbCrLf}, {"E", vbCrLf}})
                       Ui.AnswerBox(DialogResult.OK, Sub(t) notErased = t)
                       f.ButtonTransfer.PerformClick()
                   End Using
                   f.Close()
               End Sub)
        Assert.Contains("ファームウェアを書き込みますか", question)
        Assert.StartsWith("転送エラーです。(11)", failure)
        Assert.StartsWith("データエリアを削除できません。", notErased)
    End Sub
End Class

Public Class GetLogTests
    <Fact>
    Sub GetLogSavesTheRobotsRowsAsCsvOrSaysThereAreNone()
        Dim noLog As String = Nothing
        ' A full path, since the save dialog is answered with it and the same file is read
        ' afterwards.
        Dim csv As String = Path.GetFullPath("log.csv")
        File.Delete(csv)
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "0", "512")
                   ' Each eight-digit row becomes two CSV lines of four bits under bit3..bit0:
                   ' 10100101 gives 1,0,1,0 then 0,1,0,1.
                   Using robot As New Robot(3, "log 10100101" & vbLf & "log 00001111")
                       Dim f As main = Ui.StartMain()
                       ' Types the CSV path into the save dialog and presses its OK button.
                       Ui.AnswerFile(csv)
                       f.mnu_logGet.PerformClick()
                       ' With the state emptied the robot holds no log rows, so the second request
                       ' is expected to raise a box, whose text is kept.
                       File.WriteAllText(robot.StateFile, "")
                       Ui.AnswerBox(DialogResult.OK, Sub(t) noLog = t)
                       f.mnu_logGet.PerformClick()
                       f.Close()
                   End Using
               End Sub)
        Assert.StartsWith("ログデータが保存されていません。", noLog)
        Assert.Equal("""bit3"",""bit2"",""bit1"",""bit0""" & vbCrLf & """1"",""0"",""1"",""0""" & vbCrLf & """0"",""1"",""0"",""1""" & vbCrLf &
                     """0"",""0"",""0"",""0""" & vbCrLf & """1"",""1"",""1"",""1""" & vbCrLf, File.ReadAllText(csv))
    End Sub
End Class
