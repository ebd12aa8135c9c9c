''' <summary>
''' Lets the user edit the DefTimerSleep entry at (iX, iY) in the shared arrays without touching
''' them until confirmed. Load copies either the stored values or a zeroed default into private
''' fields, and Activated shows them in the controls. Each control change updates a field and
''' redraws the preview. OK commits all five fields together.
''' </summary>
Public Class timersleep
    Private iSubType As Integer
    Private iSubYes As Integer
    Private iSubNo As Integer
    Private iSubData1 As Integer
    Private iSubData2 As Integer

    Private Sub ComboYes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboYes.SelectedIndexChanged
        ' The index follows the row order built in Load: Right 0, Down 1, Left 2, Up 3. Choosing
        ' Up stores 3.
        iSubYes = ComboYes.SelectedIndex

        Picture1.Invalidate()
    End Sub

    Private Sub CommandOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandOk.Click
        ' The type field is committed too, which turns any other block at this position into
        ' DefTimerSleep. iSubNo and iSubData2 are only carried through from Load.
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

    Private Sub timersleep_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Text = "X=" & CStr(iX) & " Y=" & CStr(iY)

        ' HScroll1 accepts only 0 to 208 (the bar itself stops at 199), so a stored iData1
        ' outside that range throws here.
        HScroll1.Value = iSubData1

        ' This assignment raises SelectedIndexChanged, which writes the same index back into
        ' iSubYes and invalidates the preview.
        ComboYes.SelectedIndex = iSubYes

        Picture1.Invalidate()
    End Sub

    Private Sub timersleep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = New Icon(My.Application.Info.DirectoryPath & sIconFilename)

        Dim combtableY As New System.Data.DataTable("combTableY")
        Me.AcceptButton = CommandOk
        Me.CancelButton = CommandCancel

        combtableY.Columns.Add("NAME", GetType(String))
        combtableY.Rows.Add(My.Resources.String_Right.ToString)
        combtableY.Rows.Add(My.Resources.String_Down.ToString)
        combtableY.Rows.Add(My.Resources.String_Left.ToString)
        combtableY.Rows.Add(My.Resources.String_Up.ToString)
        ComboYes.DisplayMember = "NAME"
        ' The combo box is bound before the fields are filled, so a selection change raised by
        ' binding cannot leave a stale iSubYes.
        ComboYes.DataSource = combtableY

        ' A position that holds a different type starts with all values zero instead of inheriting
        ' that block's settings.
        If iType(iX, iY) <> DefTimerSleep Then
            iSubType = DefTimerSleep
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

    End Sub

    Private Sub HScroll1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScroll1.Scroll
        ' e.NewValue holds the position being moved to. HScroll1.Value may still hold the old one
        ' during Scroll.
        iSubData1 = e.NewValue

        Picture1.Invalidate()
    End Sub

    Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        ' The preview is drawn from the fields, so it reflects unsaved changes and disappears
        ' unchanged on Cancel.
        main.block_change(e.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)
    End Sub
End Class
