''' <summary>
''' Edits the grid cell at (iX, iY) as a start block in a dialog, working on a private copy of the
''' cell's five values. Load fills the direction list and sets up the copy, and Activated then shows
''' the coordinates and selects the stored direction. Each direction change updates the copy and
''' repaints the preview. OK writes the copy back to the shared arrays; Cancel discards it.
''' </summary>
Public Class start
    Dim iSubType As Integer
    Dim iSubYes As Integer
    Dim iSubNo As Integer
    Dim iSubData1 As Integer
    Dim iSubData2 As Integer


    Private Sub ComboYes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboYes.SelectedIndexChanged
        ' The index follows the row order added in Load (0 right, 1 down, 2 left, 3 up), so
        ' choosing left stores 2.
        iSubYes = ComboYes.SelectedIndex
        Picture1.Invalidate()
    End Sub

    Private Sub CommandOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandOk.Click
        iType(iX, iY) = iSubType
        iYes(iX, iY) = iSubYes
        iNo(iX, iY) = iSubNo
        iData1(iX, iY) = iSubData1
        iData2(iX, iY) = iSubData2
        Close()
    End Sub

    Private Sub CommandCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandCancel.Click
        Close()
    End Sub

    Private Sub start_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Text = "X=" & CStr(iX) & " Y=" & CStr(iY)
        ' Activated follows Load, so this selects the direction set up there; the change event it
        ' raises stores the same value again.
        ComboYes.SelectedIndex = iSubYes
        Picture1.Invalidate()
    End Sub

    Private Sub start_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & sIconFilename)
        Dim ComboTable As New DataTable("combTable")

        Me.AcceptButton = CommandOk
        Me.CancelButton = CommandCancel

        ComboTable.Columns.Add("NAME", GetType(String))
        ComboTable.Rows.Add(My.Resources.String_Right.ToString())
        ComboTable.Rows.Add(My.Resources.String_Down.ToString())
        ComboTable.Rows.Add(My.Resources.String_Left.ToString())
        ComboTable.Rows.Add(My.Resources.String_Up.ToString())

        ComboYes.DisplayMember = "NAME"
        ComboYes.DataSource = ComboTable

        ' This runs after the DataSource binding, so it overrides any iSubYes change the binding
        ' raised. A cell of another type becomes a new start block with all values zero. An
        ' existing start block keeps its values.
        If iType(iX, iY) <> DefStart Then
            iSubType = DefStart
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

    Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        ' The preview draws the working copy, not the stored cell, so unsaved choices show at
        ' once.
        main.block_change(e.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)
    End Sub
End Class
