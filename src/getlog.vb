''' <summary>
''' Downloads a log from a device over a serial port into a work file, then lets the user save it as
''' a CSV file. Once the form is shown, a state machine in a DoEvents loop connects, checks the
''' device with "V", prepares it with "S0", then sends "S1" again and again, writing each data reply
''' until "S2" arrives. Replies come in through the DataReceived handler, which stores one line in
''' recvData; the loop polls that field, with 5000 ms timeouts measured by GetTickCount. Cancel or
''' closing the form sets flagEnd, which drives the loop to its end state 99, after which the file
''' and port are closed and the form closes itself.
''' </summary>
Public Class getlog

    ''' <summary>
    ''' Last line read by the DataReceived handler. The loop clears it before each command and
    ''' treats any non-empty value as the reply.
    ''' </summary>
    Private recvData As String
    ''' <summary>
    ''' Set to 1 by Cancel or FormClosing. The loop checks it at the top of each pass and jumps to
    ''' state 99.
    ''' </summary>
    Dim flagEnd As Integer = 0 'メインルーチン断念フラグ
    Private Declare Auto Function searchComName Lib "search_devicemanager.dll" (ByRef comName As String) As Integer
    ''' <summary>
    ''' Milliseconds since system start. Timeouts are measured by subtracting a stored tick from the
    ''' current one.
    ''' </summary>
    Private Declare Function GetTickCount Lib "kernel32" () As Integer

    ''' <summary>
    ''' Resets the info text and flagEnd, so a fresh showing of the form starts with no pending
    ''' stop.
    ''' </summary>
    Private Sub getlog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = New Icon(My.Application.Info.DirectoryPath & sIconFilename)

        TextBox_Info.Text = ""
        CommandCancel.Enabled = True
        flagEnd = 0

        Me.Text = My.Application.Info.AssemblyName
    End Sub

    ''' <summary>
    ''' Only raises the flag. The loop in the Shown handler stops at its next pass.
    ''' </summary>
    Private Sub getlog_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        flagEnd = 1
    End Sub

    ''' <summary>
    ''' Closes the port if it is still open at this point.
    ''' </summary>
    Private Sub getlog_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole transfer and returns only once state 99 is reached. Each pass of the loop
    ''' handles exactly one state.
    ''' </summary>
    Private Sub getlog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim tmp As String = Nothing
        Dim T_Get_Cmd As Long = Nothing
        Dim main_seq As Integer = Nothing
        Dim count As Integer = Nothing

        count = 0
        main_seq = 0

        Try
            ' ワークファイル作成
            FileOpen(1, main.GetSettingPath() & "temp.tmp", OpenMode.Output)
        Catch
            ' If the work file cannot be created, setting state 99 skips the loop entirely.
            MessageBox.Show("ログ保存作業ファイルを開けません。" & vbCrLf & "ブロック・コマンダーを再インストールしてください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            main_seq = 99
        End Try

        Do Until (main_seq = 99)
            ' Lets the Cancel click and form-closing events run while the loop holds the UI
            ' thread.
            Application.DoEvents()
            ' 強制終了ならアイドル動作に移行
            If flagEnd = 1 Then
                main_seq = 99
            End If

            Select Case main_seq
                Case 0 ' 接続前確認画面
                    TextBox_Info.Text = main.GetCarName() & "の電源を入れた状態で、USBケーブルを接続してください。"
                    main_seq = 1

                Case 1 ' 接続を試す
                    ' Stays in state 1 and retries on every pass until a port opens, so it keeps
                    ' polling until the cable is plugged in.
                    If CommConnect() = 1 Then
                        main_seq = 2
                    End If

                Case 2 ' 確認通信のために初期メッセージを表示
                    TextBox_Info.Text = "通信できるか確認中です。(COM" & main.get_com_no().ToString & ")"
                    main_seq = 3

                Case 3 ' 確認通信開始
                    ' Checked again because the DataReceived handler closes the port on a read
                    ' error.
                    If CommConnect() = 0 Then
                        ' 通信路が無くなったら初期状態に戻る
                        main_seq = 0
                    Else
                        ' VER. リクエスト送信
                        Try
                            ' Cleared before writing, so an earlier reply is not mistaken for the
                            ' answer to this command.
                            recvData = ""
                            tmp = "V" & vbCrLf
                            SerialPort1.Write(CType(tmp, Char()), 0, tmp.Length)
                            T_Get_Cmd = GetTickCount()
                            main_seq = 4
                        Catch
                            main_seq = 0
                        End Try
                    End If

                ' Waits up to 5000 ms for any line. Timeout leads to 91.
                Case 4 ' 確認通信受信処理
                    ' タイムアウトチェック付きループ
                    If GetTickCount() - T_Get_Cmd >= 5000 Then
                        ' タイムアウト
                        main_seq = 91
                    Else
                        ' Only the first character is tested. A reply "V..." moves on to state 5;
                        ' anything else goes back to state 3, which clears recvData and sends "V"
                        ' again.
                        If recvData <> "" Then
                            ' 受信成功
                            Select Case recvData.Substring(0, 1)
                                Case "V"
                                    main_seq = 5        ' 取得コマンド実行へ
                                Case Else
                                    ' V以外のコマンド信号を受信したら間違ったCOMを掴んでいると判断
                                    main_seq = 3        ' 通信先を再検索する
                            End Select
                        End If
                    End If

                Case 5 ' ログ取得開始
                    TextBox_Info.Text = "ログを取得中です。"
                    main_seq = 6

                Case 6 ' ログ取得準備
                    If CommConnect() = 0 Then
                        ' 通信路が無くなったらエラー
                        main_seq = 91
                    Else
                        ' ログ開始コマンド送信
                        Try
                            ' Cleared so the "V" reply left from state 4 is not read as the answer
                            ' to "S0".
                            recvData = ""
                            tmp = "S0" & vbCrLf
                            SerialPort1.Write(CType(tmp, Char()), 0, tmp.Length)
                            T_Get_Cmd = GetTickCount()
                            main_seq = 7
                        Catch
                            main_seq = 91
                        End Try
                    End If

                Case 7 ' ログ取得準備受信処理
                    ' タイムアウトチェック付きループ
                    If GetTickCount() - T_Get_Cmd >= 5000 Then
                        ' タイムアウト
                        main_seq = 91
                    Else
                        ' "S0" means ready and "S1" means already collecting, which is state 92.
                        ' Any other reply is consumed at the end and waiting continues until the
                        ' timeout.
                        If recvData <> "" Then
                            ' 受信成功
                            Select Case Strings.Left(recvData, 2)
                                Case "S0"
                                    main_seq = 8        ' 取得コマンド実行へ
                                Case "S1"
                                    ' 既にデータ取得中ならエラー
                                    main_seq = 92
                            End Select
                            recvData = "" ' 消費
                        End If
                    End If

                Case 8 ' 初期化、項目書き込み
                    TextBox_Info.Text = "ログを取得中です。"
                    ' Header row for the CSV. WriteLine writes comma-separated, quoted fields.
                    WriteLine(1, "bit3", "bit2", "bit1", "bit0")
                    main_seq = 9

                Case 9 ' ログ取得リクエスト
                    ' One "S1" request is sent for each record, and the loop returns here after
                    ' every good data reply.
                    If CommConnect() = 0 Then
                        ' 通信路が無くなったらエラー
                        main_seq = 91
                    Else
                        ' ログリクエストコマンド送信
                        Try
                            recvData = ""
                            tmp = "S1" & vbCrLf
                            SerialPort1.Write(CType(tmp, Char()), 0, tmp.Length)
                            T_Get_Cmd = GetTickCount()
                            main_seq = 10
                        Catch
                            main_seq = 91
                        End Try
                    End If

                Case 10 ' ログ取得リクエスト受信処理
                    ' タイムアウトチェック付きループ
                    If GetTickCount() - T_Get_Cmd >= 5000 Then
                        ' タイムアウト
                        main_seq = 94
                    Else
                        ' "S2" ends the transfer. An "S0" reply must be exactly 11 characters:
                        ' characters 2–5 form one row and 6–9 a second row, each as bit3..bit0;
                        ' character 10 is not written. For example, a reply of length 11 gives two
                        ' CSV rows, and count rises by 1, so count counts replies, not rows. A
                        ' timeout here leads to 94.
                        If recvData <> "" Then
                            ' 受信成功
                            Select Case Strings.Left(recvData, 2)
                                Case "S2"
                                    main_seq = 11       ' データ記録へ
                                Case "S0"
                                    ' データ受信成功
                                    If recvData.Length = 11 Then
                                        WriteLine(1, recvData.Substring(2, 1), recvData.Substring(3, 1), recvData.Substring(4, 1), recvData.Substring(5, 1))
                                        WriteLine(1, recvData.Substring(6, 1), recvData.Substring(7, 1), recvData.Substring(8, 1), recvData.Substring(9, 1))
                                        TextBox_Info.Text = "ログを取得中です。(" & count.ToString & ")" & vbCrLf & "bit3:" & recvData.Substring(2, 1) & " bit2:" & recvData.Substring(3, 1) & " bit1:" & recvData.Substring(4, 1) & " bit0:" & recvData.Substring(5, 1)
                                        ' 正常に生成できればインクリメントし次の行へ進む
                                        count = count + 1

                                        ' データ取得が成功したら、次のデータ取得へ
                                        main_seq = 9
                                    Else
                                        ' 不明な受信信号
                                        main_seq = 93
                                    End If
                                Case Else
                                    ' 不明な受信信号
                                    main_seq = 93
                            End Select

                        End If
                    End If

                Case 11 ' データ記録終了
                    ' A transfer that ends with no data replies is reported as state 92.
                    If count <> 0 Then
                        TextBox_Info.Text = "ログを保存します。"
                        main_seq = 12
                    Else
                        main_seq = 92 ' 0件で終わっても記録「できず」なのでエラー

                    End If


                Case 12 ' ファイル書き込みのためのファイルクローズ
                    ' Disabled from here on, so Cancel cannot abandon the closing and saving
                    ' steps.
                    CommandCancel.Enabled = False

                    Try
                        ' The work file must be closed before it is copied, so every written row
                        ' reaches the disk.
                        FileClose(1)
                        main_seq = 13
                    Catch
                        ' まずあり得ないが、書き込み途中でデバイスが物理的に切断される可能性を考慮
                        main_seq = 95
                    End Try


                Case 13 ' 成功またはキャンセル終了
                    CommonDialog1Save.Filter = "CSV file (*.csv)|*.csv"
                    ' If the dialog is cancelled, nothing is copied, the work file is kept and the
                    ' loop still ends normally.
                    If CommonDialog1Save.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' Deleting the target first lets the copy succeed, since File.Copy without
                        ' the overwrite flag throws when the destination exists.
                        Try
                            ' 何もしない。上書き許可をする為の処理
                            System.IO.File.Delete(CommonDialog1Save.FileName)
                        Catch
                            ' ファイルがなかった場合の例外処理、何もしない
                        End Try

                        Try
                            ' コピー
                            System.IO.File.Copy(main.GetSettingPath() & "temp.tmp", CommonDialog1Save.FileName)
                        Catch
                            ' 書き込み例外
                            main_seq = 95
                            ' Leaves state 95 set so the next pass shows the error. The work file
                            ' is not deleted in this case.
                            Exit Select
                        End Try

                        Try
                            ' コピー成功なら作業ファイルを消す
                            System.IO.File.Delete(main.GetSettingPath() & "temp.tmp")
                        Catch
                            ' ファイルがなかった場合の例外処理、何もしない
                        End Try
                    End If

                    ' 正常終了
                    main_seq = 99

                ' Each error state shows its message once and then ends the loop through state 99.
                Case 91 ' エラー終了中断
                    MessageBox.Show("通信ができません。" & vbCrLf & main.GetCarName() & "を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    main_seq = 99

                Case 92 ' フォーマットエラー終了中断
                    MessageBox.Show("ログデータが保存されていません。" & vbCrLf & main.GetCarName() & "を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    main_seq = 99

                Case 93 ' 不明な受信信号エラー
                    MessageBox.Show("不明な受信データです。" & vbCrLf & main.GetCarName() & "を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    main_seq = 99

                Case 94 ' データ受信失敗エラー
                    MessageBox.Show("データを受信できません。" & vbCrLf & main.GetCarName() & "を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    main_seq = 99

                Case 95 ' ファイル書き込み失敗エラー
                    MessageBox.Show("ログデータをファイルに書き込めません。" & vbCrLf & "ドライブの空き容量を確認してください。" & vbCrLf & "容量に問題が無ければブロック・コマンダーを再インストールしてください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    main_seq = 99
            End Select

        Loop

        ' 終了処理

        FileClose(1)

        ' Reached on every exit from the loop, normal or error, after the work file has been
        ' closed.
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If

        ' 終了なら終わり
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only sets the flag; the running loop reacts at its next pass.
    ''' </summary>
    Private Sub CommandCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandCancel.Click
        flagEnd = 1
    End Sub

    ''' <summary>
    ''' Returns 1 if the port is already open or can be opened on the COM number from
    ''' main.get_com_no, and 0 otherwise. iReady is Static but is reassigned on every path, so the
    ''' result depends only on the current call.
    ''' </summary>
    Private Function CommConnect() As Integer
        Static iReady As Integer = 0
        Dim com_no As Integer

        com_no = -1

        If SerialPort1.IsOpen = False Then
            com_no = main.get_com_no()
            ' A value of -1 means no port number is available, so the result is 0 without trying
            ' to open a port.
            If com_no <> -1 Then
                Try
                    SerialPort1.PortName = "COM" & com_no.ToString
                    ' Uses 38400 baud, 8 data bits, no parity and one stop bit. ReadTimeout limits
                    ' how long ReadLine in the DataReceived handler blocks.
                    SerialPort1.BaudRate = 38400
                    SerialPort1.Parity = IO.Ports.Parity.None
                    SerialPort1.DataBits = 8
                    SerialPort1.StopBits = IO.Ports.StopBits.One
                    SerialPort1.ReadTimeout = 1000
                    SerialPort1.Open()
                    ' Drops any bytes left over from before the open, so the first reply read
                    ' belongs to a command sent now.
                    SerialPort1.DiscardInBuffer()
                    iReady = 1
                Catch
                    SerialPort1.Close()
                    iReady = 0
                End Try
            Else
                iReady = 0
            End If
        Else
            iReady = 1
        End If

        CommConnect = iReady

    End Function

    ''' <summary>
    ''' Reads one line ending in the port's NewLine. On a timeout or error it closes the port, and
    ''' the next CommConnect call then reopens the port or reports failure.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Try
            recvData = SerialPort1.ReadLine()
        Catch
            SerialPort1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Moves focus to Cancel, so the read-only info box never keeps focus.
    ''' </summary>
    Private Sub TextBox_Info_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_Info.Enter
        CommandCancel.Focus()
    End Sub
End Class
