''' <summary>
''' Edits the cell at (iX, iY) as a beep block. Load fills two combo boxes, one for direction and
''' one for an off entry plus a run of pitches, and copies the cell's values into five working
''' fields, or zeros if the cell holds another block type. Activated then moves those fields into
''' the combos. Selection changes update the fields and repaint the preview. OK writes all five
''' fields back to the shared arrays at (iX, iY), while Cancel closes and drops them. Load must run
''' before Activated so the combos have data when their SelectedIndex is set.
''' </summary>
Public Class BeepForm
    ''' <summary>
    ''' These are working copies, so the cell is untouched until OK. iSubNo and iSubData2 have no
    ''' control here and are carried through unchanged.
    ''' </summary>
    Dim iSubType As Integer
    Dim iSubYes As Integer
    Dim iSubNo As Integer
    Dim iSubData1 As Integer
    Dim iSubData2 As Integer

    Private Sub ComboOnnkai_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboOnnkai.SelectedIndexChanged
        ' The index is the row position in combTableO: 0 is the OFF row, and 1 through 49 are
        ' pitches, for example 4C at 13.
        iSubData1 = ComboOnnkai.SelectedIndex
        Picture1.Invalidate()
    End Sub
    Private Sub ComboYes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboYes.SelectedIndexChanged
        ' The index is the row position in combTableY: 0 right, 1 down, 2 left, 3 up.
        iSubYes = ComboYes.SelectedIndex
        Picture1.Invalidate()
    End Sub

    Private Sub CommandOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandOk.Click
        ' All five values are written together, so a cell of another type is turned into a beep
        ' block here.
        iType(iX, iY) = iSubType
        iYes(iX, iY) = iSubYes
        iNo(iX, iY) = iSubNo
        iData1(iX, iY) = iSubData1
        iData2(iX, iY) = iSubData2
        Me.Close()
    End Sub
    Private Sub CommandCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandCancel.Click
        Me.Close()
    End Sub
    Private Sub BeepForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Activated can fire again when the form regains focus. It reapplies fields that already
        ' match the combos, so nothing is lost.
        Text = "X=" & iX & " Y=" & iY
        ComboOnnkai.SelectedIndex = iSubData1
        ComboYes.SelectedIndex = iSubYes
        Picture1.Invalidate()
    End Sub

    Private Sub BeepForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' sIconFilename is joined to the directory path with no separator added.
        Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & sIconFilename)
        Dim combTableY As New DataTable("combTableY")
        Dim combTableO As New DataTable("combTableO")

        Me.AcceptButton = Me.CommandOk
        Me.CancelButton = Me.CommandCancel

        ' Only the NAME column is shown, and the row order sets the stored number, so adding or
        ' reordering rows changes the meaning of saved cells.
        combTableY.Columns.Add("NAME", GetType(String))

        combTableY.Rows.Add(My.Resources.String_Right.ToString)
        combTableY.Rows.Add(My.Resources.String_Down.ToString)
        combTableY.Rows.Add(My.Resources.String_Left.ToString)
        combTableY.Rows.Add(My.Resources.String_Up.ToString)

        ComboYes.DisplayMember = "NAME"
        ComboYes.DataSource = combTableY

        ' Row 0 is OFF, and rows 1 to 49 follow in resource order, so the table holds 50 rows in
        ' total.
        combTableO.Columns.Add("NAME", GetType(String))

        combTableO.Rows.Add(My.Resources.String_OFF.ToString)
        combTableO.Rows.Add(My.Resources.String_3C.ToString)
        combTableO.Rows.Add(My.Resources.String_3CS.ToString)
        combTableO.Rows.Add(My.Resources.String_3D.ToString)
        combTableO.Rows.Add(My.Resources.String_3DS.ToString)
        combTableO.Rows.Add(My.Resources.String_3E.ToString)
        combTableO.Rows.Add(My.Resources.String_3F.ToString)
        combTableO.Rows.Add(My.Resources.String_3FS.ToString)
        combTableO.Rows.Add(My.Resources.String_3G.ToString)
        combTableO.Rows.Add(My.Resources.String_3GS.ToString)
        combTableO.Rows.Add(My.Resources.String_3A.ToString)
        combTableO.Rows.Add(My.Resources.String_3AS.ToString)
        combTableO.Rows.Add(My.Resources.String_3B.ToString)
        combTableO.Rows.Add(My.Resources.String_4C.ToString)
        combTableO.Rows.Add(My.Resources.String_4CS.ToString)
        combTableO.Rows.Add(My.Resources.String_4D.ToString)
        combTableO.Rows.Add(My.Resources.String_4DS.ToString)
        combTableO.Rows.Add(My.Resources.String_4E.ToString)
        combTableO.Rows.Add(My.Resources.String_4F.ToString)
        combTableO.Rows.Add(My.Resources.String_4FS.ToString)
        combTableO.Rows.Add(My.Resources.String_4G.ToString)
        combTableO.Rows.Add(My.Resources.String_4GS.ToString)
        combTableO.Rows.Add(My.Resources.String_4A.ToString)
        combTableO.Rows.Add(My.Resources.String_4AS.ToString)
        combTableO.Rows.Add(My.Resources.String_4B.ToString)
        combTableO.Rows.Add(My.Resources.String_5C.ToString)
        combTableO.Rows.Add(My.Resources.String_5CS.ToString)
        combTableO.Rows.Add(My.Resources.String_5D.ToString)
        combTableO.Rows.Add(My.Resources.String_5DS.ToString)
        combTableO.Rows.Add(My.Resources.String_5E.ToString)
        combTableO.Rows.Add(My.Resources.String_5F.ToString)
        combTableO.Rows.Add(My.Resources.String_5FS.ToString)
        combTableO.Rows.Add(My.Resources.String_5G.ToString)
        combTableO.Rows.Add(My.Resources.String_5GS.ToString)
        combTableO.Rows.Add(My.Resources.String_5A.ToString)
        combTableO.Rows.Add(My.Resources.String_5AS.ToString)
        combTableO.Rows.Add(My.Resources.String_5B.ToString)
        combTableO.Rows.Add(My.Resources.String_6C.ToString)
        combTableO.Rows.Add(My.Resources.String_6CS.ToString)
        combTableO.Rows.Add(My.Resources.String_6D.ToString)
        combTableO.Rows.Add(My.Resources.String_6DS.ToString)
        combTableO.Rows.Add(My.Resources.String_6E.ToString)
        combTableO.Rows.Add(My.Resources.String_6F.ToString)
        combTableO.Rows.Add(My.Resources.String_6FS.ToString)
        combTableO.Rows.Add(My.Resources.String_6G.ToString)
        combTableO.Rows.Add(My.Resources.String_6GS.ToString)
        combTableO.Rows.Add(My.Resources.String_6A.ToString)
        combTableO.Rows.Add(My.Resources.String_6AS.ToString)
        combTableO.Rows.Add(My.Resources.String_6B.ToString)
        combTableO.Rows.Add(My.Resources.String_7C.ToString)

        ComboOnnkai.DisplayMember = "NAME"
        ComboOnnkai.DataSource = combTableO

        ' Binding DataSource above raises SelectedIndexChanged, which can alter iSubYes and
        ' iSubData1. This block runs after binding and sets every working field afterward.
        If iType(iX, iY) <> DefBeep Then
            iSubType = DefBeep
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

    Private Sub Picture1_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        ' The preview draws the working values at the picture box's origin, so it shows unsaved
        ' choices.
        main.block_change(eventArgs.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)
    End Sub
End Class
