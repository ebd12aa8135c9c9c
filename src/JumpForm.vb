''' <summary>
''' Lets the user edit the cell at (iX, iY) of the shared iType, iYes, iNo, iData1 and iData2 arrays
''' as a DefJump block, working on five private copies held in the iSub fields. Load fills the label
''' combo and seeds the copies from the cell, Activated pushes them into the title and combo, and
''' each combo change updates iSubData1 and repaints the preview. Only OK writes the copies back;
''' Cancel or closing the window leaves the cell unchanged.
''' </summary>
Public Class JumpForm
    Dim iSubType As Integer
    Dim iSubYes As Integer
    Dim iSubNo As Integer
    Dim iSubData1 As Integer
    Dim iSubData2 As Integer

    Private Sub ComboLabel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboLabel.SelectedIndexChanged
        ' The row position is the stored value, so the sixteen rows built in Load give 0 through
        ' 15; Invalidate makes Picture1_Paint redraw with it.
        iSubData1 = ComboLabel.SelectedIndex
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

    Private Sub jump_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Runs after Load and again each time the form regains focus, so the combo is re-synced
        ' from the working copy every time.
        Me.Text = "X=" & (iX) & " Y=" & (iY)
        ComboLabel.SelectedIndex = iSubData1
        Picture1.Invalidate()
    End Sub

    Private Sub jump_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = New Icon(My.Application.Info.DirectoryPath & sIconFilename)
        Dim ComboDataTable As New DataTable("combTable")

        AcceptButton = CommandOk
        CancelButton = CommandCancel

        ComboDataTable.Columns.Add("NAME", GetType(String))

        ComboDataTable.Rows.Add(My.Resources.String_A.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_B.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_C.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_D.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_E.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_F.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_G.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_H.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_I.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_J.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_K.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_L.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_M.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_N.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_O.ToString)
        ComboDataTable.Rows.Add(My.Resources.String_P.ToString)

        ComboLabel.DisplayMember = "NAME"
        ComboLabel.DataSource = ComboDataTable

        ' Seeding comes after the DataSource binding, so a SelectedIndexChanged raised by binding
        ' cannot overwrite the loaded value. A cell of another type starts as an all-zero DefJump
        ' block, while an existing DefJump cell keeps its values.
        If iType(iX, iY) <> DefJump Then
            iSubType = DefJump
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

    Private Sub Picture1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        ' Draws from the working copies rather than the shared arrays, so the preview shows edits
        ' not yet saved.
        main.block_change(e.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)
    End Sub
End Class
