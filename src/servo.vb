' Edits one grid cell as a servo block in a dialog. On load the cell's values at (iX, iY) in the
' shared iType/iYes/iNo/iData1/iData2 arrays are copied into private iSub* fields, or defaults are
' used if the cell is not a servo. The text box, arrow keys, up/down buttons and mouse wheel all
' change the angle through Servo_Value_set, which parses, steps, clamps and repaints the preview.
' The combo box sets the direction. OK writes the working copy back to the arrays, and Cancel
' discards it.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Public Class servo

    Private Declare Function GetTickCount Lib "kernel32" () As UInteger
    ''' <summary>
    ''' These fields are the working copy; the shared arrays are untouched until OK is clicked.
    ''' </summary>
    Private iSubType As Integer
    Private iSubYes As Integer
    Private iSubNo As Integer
    Private iSubData1 As Integer
    Private iSubData2 As Integer

    Private Sub ComboYes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboYes.SelectedIndexChanged
        ' The combo index is stored as-is, so iSubYes follows the row order built in Load: 0
        ' right, 1 down, 2 left, 3 up.
        iSubYes = ComboYes.SelectedIndex
        Picture1.Invalidate()
    End Sub

    Private Sub CommandOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandOk.Click
        ' A zero step makes typed text that has not been normalized get parsed and clamped before
        ' it is copied back; "200" on a MINI body is saved as 90.
        Servo_Value_set(0, 1)
        iType(iX, iY) = iSubType
        iYes(iX, iY) = iSubYes
        iNo(iX, iY) = iSubNo
        iData1(iX, iY) = iSubData1
        iData2(iX, iY) = iSubData2
        Me.Close()
    End Sub


    Private Sub CommandCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandCancel.Click
        Me.Close()
    End Sub

    Private Sub servo_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Activated can fire again after focus returns, so the text and combo are refreshed from
        ' the working copy each time.
        Me.Text = "X=" & CStr(iX) & " Y=" & CStr(iY)
        TextBox_Servo.Text = CStr(iSubData1)
        ComboYes.SelectedIndex = iSubYes
        TextBox_Servo.Focus()
        Picture1.Invalidate()
    End Sub

    Private Sub servo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyData
            Case System.Windows.Forms.Keys.Up '[↑]ボタンを押した時の処理 
                ' Arrow keys step the angle only while the text box has focus; KeyPreview set in
                ' Load routes them here first.
                If TextBox_Servo.Focused = True Then
                    Servo_Value_set(1, 1)
                End If
            Case System.Windows.Forms.Keys.Down '[↓]ボタンを押した時の処理
                If TextBox_Servo.Focused = True Then
                    Servo_Value_set(-1, 1)
                End If
        End Select



    End Sub

    Private Sub servo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & sIconFilename)
        'データテーブル作成
        Dim combTableY As New DataTable("combTableY")


        Me.AcceptButton = CommandOk
        Me.CancelButton = CommandCancel

        '列を作成
        combTableY.Columns.Add("NAME", GetType(String))
        '行を作成
        combTableY.Rows.Add(My.Resources.String_Right.ToString)
        combTableY.Rows.Add(My.Resources.String_Down.ToString)
        combTableY.Rows.Add(My.Resources.String_Left.ToString)
        combTableY.Rows.Add(My.Resources.String_Up.ToString)

        ComboYes.DisplayMember = "NAME"
        ComboYes.DataSource = combTableY

        ' An existing servo cell is loaded as is. Any other cell starts from zeros with type
        ' DefServo, so OK turns that cell into a servo.
        If iType(iX, iY) = DefServo Then
            iSubType = iType(iX, iY)
            iSubYes = iYes(iX, iY)
            iSubNo = iNo(iX, iY)
            iSubData1 = iData1(iX, iY)
            iSubData2 = iData2(iX, iY)
            TextBox_Servo.Text = CStr(iSubData1)
        Else
            iSubType = DefServo
            iSubYes = 0
            iSubNo = 0
            iSubData1 = 0
            iSubData2 = 0
            TextBox_Servo.Text = CStr(0)
        End If
        ' Clamps the loaded value in case it lies outside the current body type's range.
        Servo_Value_set(0, 1)

        'ユーザーのキー入力時に、フォーム独自のイベントで処理できるようにする。
        Me.KeyPreview = True
    End Sub

    Private Sub Picture1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        main.block_change(e.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)
    End Sub

    Private Sub Button_Servo_UP_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Button_Servo_UP.MouseDown
        Dim dTime, dNow As Long
        Dim dOld As Long = 0

        ' This is press-and-hold auto-repeat. One step happens at once, and the loop runs until
        ' the left button is released, with DoEvents keeping the form responsive. After 500 ms a
        ' step fires each time dNow passes dOld by 100 ms. Held for 750 ms, it steps at 0, 600 and
        ' 700 ms, three steps in all.
        dTime = GetTickCount()
        Servo_Value_set(1, 1)
        Do While ((Control.MouseButtons And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left)
            System.Windows.Forms.Application.DoEvents()
            If GetTickCount() - dTime >= 500 Then
                dNow = GetTickCount() - dTime - 500
                If dNow - dOld >= 100 Then
                    dOld = dNow
                    Servo_Value_set(1, 1)
                End If
            End If
        Loop

    End Sub


    Private Sub Button_Servo_DOWN_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Button_Servo_DOWN.MouseDown
        Dim dTime, dNow As Long
        Dim dOld As Long = 0

        dTime = GetTickCount()
        ' This is the same auto-repeat timing as the up button, stepping by -1.
        Servo_Value_set(-1, 1)
        Do While ((Control.MouseButtons And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left)
            System.Windows.Forms.Application.DoEvents()
            If GetTickCount() - dTime >= 500 Then
                dNow = GetTickCount() - dTime - 500
                If dNow - dOld >= 100 Then
                    dOld = dNow
                    Servo_Value_set(-1, 1)
                End If
            End If
        Loop
    End Sub

    Private Sub TextBox_Servo_Leave(sender As Object, e As System.EventArgs) Handles TextBox_Servo.Leave
        ' Leaving the box rewrites its text with the parsed and clamped value.
        Servo_Value_set(0, 1)
    End Sub

    Private Sub TextBox_Servo_Enter(sender As Object, e As System.EventArgs) Handles TextBox_Servo.Enter
        TextBox_Servo.SelectAll()
    End Sub

    Private Sub TextBox_Servo_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox_Servo.MouseClick
        TextBox_Servo.SelectAll()
    End Sub

    Private Sub Servo_Value_set(ByVal data As Integer, ByVal textBoxChange As Integer)
        Dim data1 As Integer
        Try
            ' Empty or non-numeric text counts as 0.
            data1 = Integer.Parse(TextBox_Servo.Text)
        Catch
            data1 = 0
        End Try
        data1 = data1 + data
        ' Limits are ±90 for MINI, MC and OMNI and ±45 for RACER and RACERA. Any other body type
        ' is not clamped. For example, 45 plus 1 on RACER stays 45.
        Select Case sBODY_TYPE
            Case BODY_TYPE_MINI, BODY_TYPE_MC, BODY_TYPE_OMNI
                If data1 > 90 Then
                    data1 = 90
                End If
                If data1 < -90 Then
                    data1 = -90
                End If
            Case BODY_TYPE_RACER, BODY_TYPE_RACERA
                If data1 > 45 Then
                    data1 = 45
                End If
                If data1 < -45 Then
                    data1 = -45
                End If
        End Select
        ' TextChanged passes 0 here, because writing Text from inside that handler would raise
        ' TextChanged again while the user is typing.
        If textBoxChange <> 0 Then
            TextBox_Servo.Text = CStr(data1)
        End If
        iSubData1 = data1
        Picture1.Invalidate()
    End Sub

    Private Sub TextBox_Servo_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox_Servo.TextChanged
        Servo_Value_set(0, 0)
    End Sub


    Private Sub TextBox_Servo_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox_Servo.MouseWheel
        ' A standard wheel notch has a Delta of 120, so each notch steps ±1, and a Delta of -240
        ' steps -2.
        Servo_Value_set(CInt(e.Delta / 120), 1)

    End Sub
End Class
