' A dialog that edits the block at grid cell iX, iY as a DefDipsw block, working on private copies
' of its type, yes, no and data values. Load fills the copies from the shared arrays, or from
' defaults when the cell holds another type, and Activated pushes them into the controls. The
' combo and checkbox handlers update the copies and repaint Picture1, whose Paint handler draws a
' preview through main.block_change. Only CommandOk writes the copies back into the shared arrays,
' so Cancel or closing the window leaves the cell unchanged.
Option Compare Binary
Option Explicit On
Public Class dipsw
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Working copies of the cell's values; the shared arrays are untouched until CommandOk.
    ''' </summary>
    Dim iSubType As Integer 'Type
    Dim iSubYes As Integer 'Yes
    Dim iSubNo As Integer 'No
    Dim iSubData1 As Integer 'Data1
    Dim iSubData2 As Integer 'Data2
    ''' <summary>
    ''' Four compare checkboxes, where box i stands for bit 2^i of iSubData1.
    ''' </summary>
    Dim checkBoxComp() As System.Windows.Forms.CheckBox

    Private Sub ComboYes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboYes.SelectedIndexChanged
        ' Both directions must be chosen and must differ; otherwise the previous pair is kept, so
        ' a yes and a no pointing the same way are never stored.
        If ComboNo.SelectedIndex <> -1 And ComboYes.SelectedIndex <> -1 Then
            If ComboNo.SelectedIndex <> ComboYes.SelectedIndex Then
                iSubNo = ComboNo.SelectedIndex
                iSubYes = ComboYes.SelectedIndex
            End If
        End If
        Picture1.Invalidate()
    End Sub

    Private Sub ComboNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboNo.SelectedIndexChanged
        If ComboNo.SelectedIndex <> -1 And ComboYes.SelectedIndex <> -1 Then
            If ComboNo.SelectedIndex <> ComboYes.SelectedIndex Then
                iSubNo = ComboNo.SelectedIndex
                iSubYes = ComboYes.SelectedIndex
            End If
        End If
        Picture1.Invalidate()
    End Sub

    Private Sub CommandOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandOk.Click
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

    Private Sub dipsw_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim i As Integer

        Me.Text = "X=" & CStr(iX) & " Y=" & CStr(iY)
        For i = 0 To checkBoxComp.Length - 1
            ' This is a bit test: for example, iSubData1 = 5 (binary 0101) checks boxes 0 and 2
            ' and clears boxes 1 and 3.
            If iSubData1 And 2 ^ i Then
                checkBoxComp(i).Checked = True
            Else
                checkBoxComp(i).Checked = False
            End If
        Next
        ' On the first activation ComboNo is still -1 from Load, so this assignment's handler
        ' changes nothing; setting ComboNo next completes the pair.
        ComboYes.SelectedIndex = iSubYes
        ComboNo.SelectedIndex = iSubNo
        Picture1.Invalidate()
    End Sub

    Private Sub dipsw_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        Dim dataTableY As DataTable
        Dim dataTableN As DataTable

        Me.Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & sIconFilename)

        'check box
        ReDim checkBoxComp(3)
        checkBoxComp(0) = _CheckCompare_0
        checkBoxComp(1) = _CheckCompare_1
        checkBoxComp(2) = _CheckCompare_2
        checkBoxComp(3) = _CheckCompare_3

        For i = 0 To checkBoxComp.Length - 1
            AddHandler checkBoxComp(i).Click, AddressOf Me.checkBoxComp_Click
        Next

        dataTableY = New DataTable("combTableY")
        dataTableN = New DataTable("combTableN")

        Me.AcceptButton = CommandOk
        Me.CancelButton = CommandCancel

        ' Indices 0 to 3 map to Right, Down, Left, Up, and iSubYes and iSubNo store these indices.
        ' Each combo gets its own table so the two selections are not tied together.
        dataTableY.Columns.Add("NAME", GetType(String))
        dataTableY.Rows.Add(My.Resources.String_Right.ToString)
        dataTableY.Rows.Add(My.Resources.String_Down.ToString)
        dataTableY.Rows.Add(My.Resources.String_Left.ToString)
        dataTableY.Rows.Add(My.Resources.String_Up.ToString)
        ComboYes.DisplayMember = "NAME"
        ComboYes.DataSource = dataTableY

        dataTableN.Columns.Add("NAME", GetType(String))
        dataTableN.Rows.Add(My.Resources.String_Right.ToString)
        dataTableN.Rows.Add(My.Resources.String_Down.ToString)
        dataTableN.Rows.Add(My.Resources.String_Left.ToString)
        dataTableN.Rows.Add(My.Resources.String_Up.ToString)
        ComboNo.DisplayMember = "NAME"
        ComboNo.DataSource = dataTableN

        ComboYes.SelectedIndex = -1
        ComboNo.SelectedIndex = -1

        ' Any cell that is not already a DefDipsw block starts fresh: yes is Right (0), no is Down
        ' (1) and no compare bits are set.
        If iType(iX, iY) <> DefDipsw Then
            iSubType = DefDipsw
            iSubYes = 0
            iSubNo = 1
            iSubData1 = 0    'Data1
            iSubData2 = 0     'Data2
        Else
            iSubType = iType(iX, iY)
            iSubYes = iYes(iX, iY)
            iSubNo = iNo(iX, iY)
            iSubData1 = iData1(iX, iY)    'Data1
            iSubData2 = iData2(iX, iY)    'Data2
        End If
    End Sub

    Private Sub Picture1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        ' The preview is drawn at 0,0 from the working copies, which is why every handler
        ' invalidates Picture1 after changing them.
        main.block_change(e.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)
    End Sub

    Private Sub checkBoxComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer

        For i = 0 To checkBoxComp.Length - 1
            If checkBoxComp(i).CheckState = CheckState.Checked Then
                ' For example, iSubData1 = 1 with box 2 checked gives 1 Or 4 = 5. Each box
                ' rewrites only its own bit, so bits above 3 are kept.
                iSubData1 = iSubData1 Or (2 ^ i)
            Else
                iSubData1 = iSubData1 And Not 2 ^ i
            End If
        Next
        Picture1.Invalidate()

    End Sub
End Class
