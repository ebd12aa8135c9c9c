''' <summary>
''' Uploads a settings header and a 20-by-20 grid of blocks to the car over a serial port. Once the
''' form is shown it runs a polled state machine on the UI thread. That machine opens the COM port,
''' checks that the device answers "V", erases with "E", streams the image in checksummed 35-byte
''' frames and finishes with "R". Replies come in through the DataReceived handler into recvData,
''' which the loop polls while calling DoEvents, so Cancel or closing the form can set flagEnd and
''' stop it. If the device stays silent, it offers to flash firmware with an external writer tool
''' and then retries.
''' </summary>
Public Class transfer

    Private Declare Auto Function searchComName Lib "search_devicemanager.dll" Alias "searchComName" (ByRef comName As String) As Integer
    ''' <summary>
    ''' Returns milliseconds since system start; every timeout below subtracts a saved ilast from
    ''' it.
    ''' </summary>
    Private Declare Function GetTickCount Lib "kernel32" () As Integer

    ''' <summary>
    ''' Holds the last line read by the DataReceived handler. It is cleared before each command, so
    ''' an empty value means no reply has arrived yet.
    ''' </summary>
    Private recvData As String
    ''' <summary>
    ''' A value of 1 asks the Shown loop to stop; Cancel and FormClosing set it, and Load clears it.
    ''' </summary>
    Private flagEnd As Integer = 0

    '転送中の処理
    Private Sub CommandCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandCancel.Click
        ' Only raises the flag; the Shown loop sees it on its next pass and leaves through state
        ' 99.
        flagEnd = 1
    End Sub

    Private Sub transfer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & sIconFilename)
        TextBox_Info.Text = ""
        ProgressBar_Transfer.Value = 0
        ' Reset here so that a flag left from an earlier cancel or close cannot end the new
        ' transfer at once.
        flagEnd = 0
        Me.Text = My.Application.Info.AssemblyName
    End Sub

    Private Sub transfer_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim i, j, n As Integer
        Dim iw As Integer
        Dim iwait As Integer
        Dim iblock As Integer
        Dim iptr As Integer
        Dim iptr_end As Integer

        Dim sStr As String
        Dim ilast As Long

        ' Frame layout: bytes 0-1 are the command header, 2-33 the payload and 34 the checksum;
        ' only 35 of the 65 bytes are sent.
        Dim txdata(64) As Byte

        '--- STX ---
        Dim w256(4000) As Integer

        '--- 基準値設定 ---
        'RUN_PWM_R  
        w256(0) = Integer.Parse(sRUN_PWM_R)
        ' w256(0..31) holds sixteen little-endian two-byte words; single-byte settings leave their
        ' high byte 0, and the remaining words are all zero.
        w256(1) = 0
        'RUN_PWM_L  
        w256(2) = Integer.Parse(sRUN_PWM_L)
        w256(3) = 0
        'SENSOR_NOT
        w256(4) = Integer.Parse(sSENSOR_NOT)
        w256(5) = 0
        'XTAL_OUTER 
        w256(6) = Integer.Parse(sXTAL_OUTER)
        w256(7) = 0
        'SERVO_CENTER_TIME
        n = Single.Parse(sSERVO_CENTER_TIME) * 100
        w256(8) = n Mod 256
        w256(9) = n \ 256
        'SERVO_RIGHT_TIME  
        n = Single.Parse(sSERVO_RIGHT_TIME) * 100
        w256(10) = n Mod 256
        w256(11) = n \ 256
        'BODY_TYPE
        w256(12) = Integer.Parse(sBODY_TYPE)
        w256(13) = 0
        'ADVANCE_CENTER_AD 
        n = Integer.Parse(sADVANCE_CENTER_AD)
        w256(14) = n Mod 256
        ' For non-negative n, Int(n / 256) matches n \ 256; for example 600 stores 88 and 2.
        w256(15) = Int(n / 256)
        'XTAL_OUTER_DUMMY
        w256(16) = 0
        w256(17) = 0
        w256(18) = 0
        w256(19) = 0
        'MOTOR_VOLTAGE_IN  
        w256(20) = 0
        w256(21) = 0
        'PWM_VOLTAGE_PAR 
        w256(22) = 0
        w256(23) = 0
        'PWM_VOLTAGE_MAX
        w256(24) = 0
        w256(25) = 0
        'PWM_VOLTAGE_MIN  
        w256(26) = 0
        w256(27) = 0
        'MOTOR_VOLTAGE_PWM_LIMIT 
        w256(28) = 0
        w256(29) = 0
        'DUMMY  
        w256(30) = 0
        w256(31) = 0

        'ブロックコマンダーのデータをリングバッファに格納
        'ブロックのデータを格納
        iptr = 32
        ' The 400 blocks take 9 bytes each and fill w256(32..3631). Each block is a type byte
        ' followed by the bytes of iData1 and iData2, interleaved from lowest to highest.
        For j = 0 To 19
            For i = 0 To 19
                ' iType takes the low 4 bits, iYes starts at bit 4 and iNo at bit 6. The
                ' byte stays below 256 only while iType < 16, iYes < 4 and iNo < 4.
                w256(iptr) = iType(i, j) + iYes(i, j) * 16 + iNo(i, j) * 64
                iptr = iptr + 1
                w256(iptr) = iData1(i, j) And &HFF
                iptr = iptr + 1
                w256(iptr) = iData2(i, j) And &HFF
                iptr = iptr + 1
                w256(iptr) = (iData1(i, j) And &HFF00) >> 8
                iptr = iptr + 1
                w256(iptr) = (iData2(i, j) And &HFF00) >> 8
                iptr = iptr + 1
                w256(iptr) = (iData1(i, j) And &HFF0000) >> 16
                iptr = iptr + 1
                w256(iptr) = (iData2(i, j) And &HFF0000) >> 16
                iptr = iptr + 1
                w256(iptr) = (iData1(i, j) And &HFF000000L) >> 24
                iptr = iptr + 1
                w256(iptr) = (iData2(i, j) And &HFF000000L) >> 24
                iptr = iptr + 1
            Next i
        Next j

        'コネクト試験と初期化
        iwait = 0

        ' Each pass runs one step for the current state and returns; state 99 ends the loop, and
        ' states 91 and 92 report an error before moving to 99.
        Do While iwait <> 99
            ' Lets Cancel and close events run during the loop, since this loop holds the UI
            ' thread.
            Application.DoEvents()
            If flagEnd = 1 Then
                iwait = 99
            End If

            If iwait <= 90 Then     'エラー処理時は状態を記憶
                ' Remembers the last normal state so that the state-92 message can show which step
                ' failed.
                iw = iwait
            End If

            Select Case iwait
                Case 0
                    '初期画面処理
                    TextBox_Info.Text = main.GetCarName() & "の電源を入れた状態で、USBケーブルを接続してください。"
                    iwait = 1
                Case 1
                    'コネクト試験
                    If (CommConnect() = 1) Then
                        iwait = 2
                    End If
                Case 2
                    'IDを取得する
                    TextBox_Info.Text = "通信できるか確認中です。" & "(COM" & main.get_com_no().ToString & ")"
                    ' This timestamp makes state 31 wait 100 ms, and the restamp there starts the
                    ' 5 s reply window of state 4.
                    ilast = GetTickCount()
                    iwait = 31
                Case 31
                    If (GetTickCount() - ilast >= 100) Then
                        ilast = GetTickCount()
                        iwait = 3
                    End If
                Case 3
                    If (CommConnect() = 0) Then
                        iwait = 0
                    Else
                        Try
                            recvData = ""
                            sStr = "V" & ControlChars.Cr & ControlChars.Lf
                            SerialPort1.Write(sStr.ToCharArray, 0, sStr.Length)
                            iwait = 4
                        Catch
                            iwait = 0
                        End Try
                    End If
                Case 4
                    If (recvData <> "") Then
                        If (recvData.Substring(0, 1) = "V") Then
                            'IDが取得できた→データの初期化中へ
                            iwait = 5
                        Else
                            ' Any other reply resends "V" without resetting ilast, so the 5 s
                            ' limit still counts from state 31.
                            iwait = 3
                        End If
                    Else
                        If (GetTickCount() - ilast) >= 5000 Then
                            'IDがない場合・F/Wがない場合
                            Dim ret1 As DialogResult = MessageBox.Show("接続されているようですが、応答がありません。" & ControlChars.CrLf & "ファームウェアを書き込みますか？", "質問", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            If ret1 = DialogResult.Yes Then
                                'ＹＥＳのとき
                                SerialPort1.Close()
                                CommandCancel.Enabled = False
                                FirmwareWrite()     'ファームウェアの書き込み
                                CommandCancel.Enabled = True
                                ' Whether or not firmware was written, the connection check
                                ' restarts from state 2.
                                iwait = 2
                            ElseIf ret1 = DialogResult.No Then
                                'ＮＯのとき
                                iwait = 2
                            End If
                        End If
                    End If
                Case 5
                    'データの初期化中
                    TextBox_Info.Text = "現在のブロックデータを削除中です。"
                    ' The 5 s limit checked in state 7 covers both sending "E" and receiving the
                    ' "E0" reply.
                    ilast = GetTickCount()
                    iwait = 6
                Case 6
                    'コネクト試験
                    If (CommConnect() = 0) Then
                        iwait = 0
                    Else
                        Try
                            recvData = ""
                            sStr = "E" & ControlChars.Cr & ControlChars.Lf
                            SerialPort1.Write(sStr.ToCharArray, 0, sStr.Length)
                            iwait = 7
                        Catch
                            iwait = 0
                        End Try
                    End If
                Case 7
                    If (GetTickCount() - ilast) >= 5000 Then
                        iwait = 91
                    ElseIf (recvData <> "") Then
                        If (Strings.Left(recvData, 2) = "E0") Then
                            'データの初期化が終わったのでデータの書き込みへ
                            iwait = 8
                        Else
                            iwait = 91
                        End If
                    End If
                Case 8
                    '初期化完了によりブロックデータの書き込みへ
                    TextBox_Info.Text = "ブロックデータを転送中です。"
                    iptr = 0
                    ' 16 * 227 = 3632 is the 32 header bytes plus 400 * 9 block bytes. Frames of
                    ' 32 bytes reach that after 114 sends, and the last frame carries zero entries
                    ' past index 3631.
                    iptr_end = 16 * 227
                    iwait = 9
                Case 9
                    'コネクト試験
                    If (CommConnect() = 0) Then
                        ' The port is checked before every frame, so a port closed by the receive
                        ' handler is reopened here, or the transfer fails with state 92.
                        iwait = 92
                    ElseIf (iptr >= iptr_end) Then
                        iwait = 21
                    Else
                        iwait = 10
                    End If
                Case 10
                    ' This is a floating division that is rounded on assignment. At iptr 0 it
                    ' gives 16 / 3632 * 110 ≈ 0.48, which becomes 0. At the last frame, iptr 3616,
                    ' it gives 110, which the next line caps at 100.
                    iblock = (iptr + 16) / iptr_end * 110
                    ProgressBar_Transfer.Value = IIf(iblock > 100, 100, iblock)

                    ' &H46 is ASCII "F", matching the "F0" reply checked in state 11; &H20 is a
                    ' space.
                    txdata(0) = &H46
                    txdata(1) = &H20
                    iblock = 0
                    For i = 2 To 33
                        txdata(i) = w256(iptr)
                        iblock = iblock + w256(iptr)
                        iptr = iptr + 1
                    Next
                    ' The checksum is the sum of the 32 payload bytes, keeping only its low byte.
                    txdata(34) = iblock Mod 256
                    Try
                        recvData = ""
                        SerialPort1.Write(txdata, 0, 35)
                        ' Each frame gets its own 5 s window for its "F0" reply.
                        ilast = GetTickCount()
                        iwait = 11
                    Catch
                        iwait = 92
                    End Try
                Case 11
                    If (GetTickCount() - ilast) >= 5000 Then
                        iwait = 92
                    ElseIf (recvData <> "") Then
                        If (Strings.Left(recvData, 2) = "F0") Then
                            'データの追加が終わったので次のデータをよみに行きます
                            iwait = 9
                        Else
                            iwait = 92
                        End If
                    End If
                Case 21
                    TextBox_Info.Text = "書き込みが終了しました。"
                    ' This timestamp starts the 5 s window in which state 23 expects "R0".
                    ilast = GetTickCount()
                    iwait = 22
                Case 22
                    'コネクト試験
                    If (CommConnect() = 0) Then
                        iwait = 92
                    Else
                        Try
                            recvData = ""
                            sStr = "R" & ControlChars.Cr & ControlChars.Lf
                            SerialPort1.Write(sStr.ToCharArray, 0, sStr.Length)
                            iwait = 23
                        Catch
                            iwait = 92
                        End Try
                    End If
                Case 23
                    If (GetTickCount() - ilast) >= 5000 Then
                        iwait = 92
                    ElseIf (recvData <> "") Then
                        If (Strings.Left(recvData, 2) = "R0") Then
                            'データの書き込み後処理が終わった 
                            iwait = 99
                        Else
                            iwait = 92
                        End If
                    End If
                Case 91
                    'データエリアがクリアできない
                    MessageBox.Show("データエリアを削除できません。" & ControlChars.Cr & ControlChars.Lf & main.GetCarName() & "を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    iwait = 99
                Case 92
                    'データの転送エラー
                    MessageBox.Show("転送エラーです。(" & iw.ToString & ")" & ControlChars.Cr & ControlChars.Lf & main.GetCarName() & "を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    iwait = 99
            End Select
        Loop

        ' Closing raises FormClosing and FormClosed, and FormClosed releases the serial port.
        Me.Close()
    End Sub

    Private Sub transfer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        flagEnd = 1
    End Sub

    Private Sub transfer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'シリアルポートを閉じる
        If (SerialPort1.IsOpen) Then
            SerialPort1.Close()
        End If
    End Sub

    Private Sub SerialPort1_DataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Try
            ' ReadLine runs on the serial port's event thread and blocks until a newline or the
            ' 1000 ms ReadTimeout set in CommConnect. A timeout or other error falls into the
            ' Catch and closes the port, which the loop's next CommConnect call reopens.
            recvData = SerialPort1.ReadLine
        Catch
            ' 受信処理中にエラーが発生し、ポートが閉じられた場合はここに入る
            ' シリアルポートを閉じる
            SerialPort1.Close()
        End Try
    End Sub

    Public Sub FirmwareWrite()
        'ファームウェア(キャラメル１用)を書き込む
        Dim sFilename As String
        ' The user must reconnect with the car powered off before the writer runs; Cancel returns
        ' without doing anything.
        Dim ret As DialogResult = MessageBox.Show("①USBケーブルを抜いてください。" & ControlChars.CrLf & "②" & main.GetCarName() & "の電源がOFFの状態で、" & ControlChars.CrLf & "" & ChrW(12288) & "USBケーブルを接続してください。" & ControlChars.CrLf & "③接続ができたら、OKボタンを押してください。", "ファームウェアの書き替え", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

        If (ret = DialogResult.OK) Then

            Try
                Dim myLanguage As String = System.Globalization.CultureInfo.CurrentCulture.IetfLanguageTag
                Select Case (myLanguage)
                    ' Only the exact tag ja-JP selects the Japanese writer; every other culture
                    ' uses the English one.
                    Case ("ja-JP") : sFilename = "r8c_writer.exe"
                    Case Else : sFilename = "r8c_writer_eng.exe"
                End Select
                main.get_com_no()

                ' The port number is passed without its first three characters, so "COM5" becomes
                ' "5"; the firmware file is read from sBatchpath.
                Dim p As System.Diagnostics.Process = _
                    System.Diagnostics.Process.Start( _
                    My.Application.Info.DirectoryPath & "\" & sFilename, "/f=""" & sBatchpath & "\firmware.mot"" /c=" & sComport.Substring(3, sComport.Length - 3) & " /v=1 /s /e=1")
                ' Blocks the UI thread, and with it the transfer loop, until the writer process
                ' exits.
                p.WaitForExit()
                p.Dispose()

                MessageBox.Show("■書き込みができた場合" & ControlChars.CrLf & "①" & main.GetCarName() & "のUSBケーブルを抜いてください。" & ControlChars.CrLf & "②電源を入れてください。【ピッポッっと音が鳴ります！】" & ControlChars.CrLf & "③USBケーブルを接続して、OKボタンを押してください。" & ControlChars.CrLf & ControlChars.CrLf & "■書き込みができない場合" & ControlChars.CrLf & "USBケーブルの接続など確認して再度、ファームウェアを書き込んでください。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Catch
                ' Any exception while starting or waiting for the writer ends up here.
                MessageBox.Show("書き込みソフトが実行できません。" & ControlChars.CrLf & "ブロック・コマンダーを再インストールしてください。", "書き込みソフトが実行できません", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        ElseIf (ret = DialogResult.Cancel) Then
            'NOP
        End If
    End Sub

    Private Function CommConnect() As Integer
        ' Static, so the last result persists between calls; every branch sets it before it is
        ' returned.
        Static iReady As Integer
        Dim iret As Integer
        'コネクト試験

        If SerialPort1.IsOpen = False Then
            ' A value of -1 means no port was found, so the call returns 0 and the caller tries
            ' again later.
            iret = main.get_com_no()
            If (iret = -1) Then   'COMポート探し
                iReady = 0
            Else
                Try
                    SerialPort1.PortName = "COM" & iret.ToString
                    ' Opens the port at 38400 baud, 8 data bits, no parity, 1 stop bit.
                    SerialPort1.BaudRate = 38400
                    SerialPort1.Parity = IO.Ports.Parity.None
                    SerialPort1.DataBits = 8
                    SerialPort1.StopBits = IO.Ports.StopBits.One
                    SerialPort1.ReadTimeout = 1000
                    SerialPort1.Open()
                    ' Drops bytes already buffered so that an old reply cannot be read as the
                    ' answer to the next command.
                    SerialPort1.DiscardInBuffer()
                    iReady = 1
                Catch
                    SerialPort1.Close()
                    iReady = 0
                End Try
            End If
        Else
            ' An already open port counts as connected without being tested.
            iReady = 1
        End If
        CommConnect = iReady
    End Function

    Private Sub TextBox_Info_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_Info.Enter
        ' Focus never stays in the info box; it is moved straight to Cancel.
        CommandCancel.Focus()
    End Sub
End Class
