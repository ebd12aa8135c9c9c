' A modal editor for the grid cell at iX, iY as a DefNop block. Load copies the cell into private
' working fields, or zeroed defaults if the cell holds another type. The direction combo and the
' preview picture read and update only those fields. OK writes them all back to the grid arrays,
' while Cancel discards them.
Option Strict Off
Option Explicit On
Partial Public Class NopForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' These working copies are the only state the dialog changes before OK.
	''' </summary>
	Private iSubType As Integer
	Private iSubYes As Integer
	Private iSubNo As Integer
	
	Private iSubData1 As Integer
	Private iSubData2 As Integer
	
	
	Private Sub ComboYes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboYes.SelectedIndexChanged
		' The index follows the table's row order: 0 Right, 1 Down, 2 Left, 3 Up.
		iSubYes = ComboYes.SelectedIndex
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
	
	Private Sub NopForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		Me.Text = "X=" & iX & " Y=" & iY
		
		' Activated fires after Load and again on every reactivation, so this restores the saved
		' direction; the change handler then repaints.
		ComboYes.SelectedIndex = iSubYes
		
		Picture1.Invalidate()
	End Sub
	
	Private Sub NopForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & sIconFilename)
		
		'** Data table for combo (yes direction)
		Dim combTableY As New DataTable("combTableY")

		Me.AcceptButton = CommandOk
		Me.CancelButton = CommandCancel

		combTableY.Columns.Add("NAME", GetType(String))

		combTableY.Rows.Add(New Object() {My.Resources.String_Right.ToString})
		combTableY.Rows.Add(New Object() {My.Resources.String_Down.ToString})
		combTableY.Rows.Add(New Object() {My.Resources.String_Left.ToString})
		combTableY.Rows.Add(New Object() {My.Resources.String_Up.ToString})

		ComboYes.DisplayMember = ("NAME")
		ComboYes.DataSource = combTableY

		' A cell of any other type starts fresh as DefNop with every value zero, so its direction
		' is 0, Right.
		If iType(iX, iY) <> DefNop Then
			iSubType = DefNop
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
		' The preview draws the uncommitted working values at the picture's origin.
		main.block_change(e.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)
	End Sub
End Class
