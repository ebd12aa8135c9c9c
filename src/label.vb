''' <summary>
''' Lets the user edit the cell at (iX, iY) as a DefLabel block, using five private copies of the
''' shared iType, iYes, iNo, iData1 and iData2 values. Load builds two combos, sixteen entries
''' driving iSubData1 and four direction entries driving iSubYes, then seeds the copies from the
''' cell. Activated pushes the copies into both combos, every combo change repaints the preview, and
''' only OK writes the copies back; Cancel discards them.
''' </summary>
Public Class label
    Dim iSubType As Integer
    Dim iSubYes As Integer
    Dim iSubNo As Integer
    Dim iSubData1 As Integer
    Dim iSubData2 As Integer

    Private Sub ComboLabel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboLabel.SelectedIndexChanged
        ' Row position is the stored value, 0 through 15 for the sixteen rows built in Load.
        iSubData1 = ComboLabel.SelectedIndex
        Picture1.Invalidate()
    End Sub

    Private Sub ComboYes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboYes.SelectedIndexChanged
        ' The row order set in Load fixes the code: 0 String_Right, 1 String_Down, 2 String_Left,
        ' 3 String_Up, so picking the String_Left entry stores 2.
        iSubYes = ComboYes.SelectedIndex
        Picture1.Invalidate()
    End Sub

    Private Sub CommandOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandOk.Click
        ' iSubNo and iSubData2 have no control on this form, so they are written back as Load
        ' seeded them: zero for a new label, or the cell's previous values.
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

    Private Sub label_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Text = "X=" & (iX) & " Y=" & (iY)
        ' Both combos are re-synced on every activation, not only the first.
        ComboLabel.SelectedIndex = iSubData1
        ComboYes.SelectedIndex = iSubYes
        Picture1.Invalidate()
    End Sub

    Private Sub label_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = New Icon(My.Application.Info.DirectoryPath & sIconFilename)
        Dim ComboDataTable1 As New DataTable("combTable1")
        Dim ComboDataTable2 As New DataTable("combTable2")

        AcceptButton = CommandOk
        CancelButton = CommandCancel

        ComboDataTable1.Columns.Add("NAME", GetType(String))

        ComboDataTable1.Rows.Add(My.Resources.String_A.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_B.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_C.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_D.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_E.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_F.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_G.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_H.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_I.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_J.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_K.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_L.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_M.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_N.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_O.ToString)
        ComboDataTable1.Rows.Add(My.Resources.String_P.ToString)

        ComboLabel.DisplayMember = "NAME"
        ComboLabel.DataSource = ComboDataTable1

        ComboDataTable2.Columns.Add("NAME", GetType(String))

        ComboDataTable2.Rows.Add(My.Resources.String_Right.ToString)
        ComboDataTable2.Rows.Add(My.Resources.String_Down.ToString)
        ComboDataTable2.Rows.Add(My.Resources.String_Left.ToString)
        ComboDataTable2.Rows.Add(My.Resources.String_Up.ToString)

        ComboYes.DisplayMember = "NAME"
        ComboYes.DataSource = ComboDataTable2

        ' Seeding follows both DataSource bindings, so their SelectedIndexChanged events cannot
        ' overwrite the loaded values. A cell of another type becomes an all-zero DefLabel block;
        ' an existing DefLabel cell keeps its values.
        If iType(iX, iY) <> DefLabel Then
            iSubType = DefLabel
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
        ' Draws from the working copies, so the preview reflects unsaved choices in both combos.
        main.block_change(e.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)
    End Sub
End Class
