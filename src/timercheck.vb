' Edits the timer-check block at grid cell (iX, iY) in the shared arrays iType, iYes, iNo, iData1
' and iData2. Load copies that cell into five form fields, or uses defaults if the cell holds
' another type. Activated then pushes the fields into the controls. Each handler updates a field
' and invalidates Picture1, whose Paint previews the pending values through main.block_change.
' Only OK writes the fields back to the arrays.
Imports pblock.Module1

Public Class timercheck
	''' <summary>
	''' Working copies of the cell's type, yes and no directions, scroll value and comparison index.
	''' The arrays change only in CommandOk_Click.
	''' </summary>
	Dim iSubType As Integer
	Dim iSubYes As Integer
	Dim iSubNo As Integer
	Dim iSubData1 As Integer
	Dim iSubData2 As Integer

	Private Sub ComboCompare_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCompare.SelectedIndexChanged
		iSubData2 = ComboCompare.SelectedIndex
		Picture1.Invalidate()
	End Sub

	Private Sub ComboYes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboYes.SelectedIndexChanged
		' The pair is stored only when both boxes have a selection and the two differ. Picking the
		' same direction for both keeps the last valid pair: with Yes=0 and No=1, setting No to 0
		' leaves 0 and 1.
		If ComboNo.SelectedIndex <> -1 And ComboYes.SelectedIndex <> -1 Then
			If ComboNo.SelectedIndex <> ComboYes.SelectedIndex Then
				iSubNo = ComboNo.SelectedIndex
				iSubYes = ComboYes.SelectedIndex
			End If
		End If

		Picture1.Invalidate()
	End Sub

	Private Sub ComboNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboNo.SelectedIndexChanged
		' Uses the same rule as ComboYes, so either box can complete a valid pair.
		If ComboNo.SelectedIndex <> -1 And ComboYes.SelectedIndex <> -1 Then
			If ComboNo.SelectedIndex <> ComboYes.SelectedIndex Then
				iSubNo = ComboNo.SelectedIndex
				iSubYes = ComboYes.SelectedIndex
			End If
		End If

		Picture1.Invalidate()
	End Sub

	Private Sub CommandOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandOk.Click

		' Writing iSubType too turns a cell of any other type into a timer check.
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

	Private Sub timercheck_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		'window title
		Me.Text = "X=" & iX & " Y=" & iY

		' Activated runs on every refocus; values outside 0 to 208 or 0 to 3 throw here.
		Me.HScroll1.Value = iSubData1
		Me.ComboCompare.SelectedIndex = iSubData2
		Me.ComboYes.SelectedIndex = iSubYes
		Me.ComboNo.SelectedIndex = iSubNo
		Me.Picture1.Invalidate()
	End Sub

	Private Sub timercheck_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Icon = New Icon(My.Application.Info.DirectoryPath & sIconFilename)
		Dim dtYes As New DataTable("combTableY")
		Dim dtNo As New DataTable("combTableN")
		Dim dtCompare As New DataTable("combTableC")

		AcceptButton = CommandOk
		CancelButton = CommandCancel

		'ifk yes no
		dtYes.Columns.Add("NAME", GetType(String))
		dtYes.Rows.Add({My.Resources.String_Right.ToString})
		dtYes.Rows.Add({My.Resources.String_Down.ToString})
		dtYes.Rows.Add({My.Resources.String_Left.ToString})
		dtYes.Rows.Add({My.Resources.String_Up.ToString})

		ComboYes.DisplayMember = "NAME"
		ComboYes.DataSource = dtYes

		dtNo.Columns.Add("NAME", GetType(String))
		dtNo.Rows.Add({My.Resources.String_Right.ToString})
		dtNo.Rows.Add({My.Resources.String_Down.ToString})
		dtNo.Rows.Add({My.Resources.String_Left.ToString})
		dtNo.Rows.Add({My.Resources.String_Up.ToString})

		ComboNo.DisplayMember = "NAME"
		ComboNo.DataSource = dtNo

		dtCompare.Columns.Add("NAME", GetType(String))
		dtCompare.Rows.Add({My.Resources.String_Greater.ToString})
		dtCompare.Rows.Add({My.Resources.String_Less.ToString})
		dtCompare.Rows.Add({My.Resources.String_Equal.ToString})
		dtCompare.Rows.Add({My.Resources.String_NotEqual.ToString})

		ComboCompare.DisplayMember = "NAME"
		ComboCompare.DataSource = dtCompare

		' Binding a data source selects row 0 in each box. Resetting both to -1 stops the ComboYes
		' handler in Activated from pairing iSubYes with a stale ComboNo index and overwriting
		' iSubNo before ComboNo is set.
		ComboYes.SelectedIndex = -1
		ComboNo.SelectedIndex = -1
		If iType(iX, iY) = DefTimerCheck Then
			iSubType = iType(iX, iY)
			iSubYes = iYes(iX, iY)
			iSubNo = iNo(iX, iY)
			iSubData1 = iData1(iX, iY)
			iSubData2 = iData2(iX, iY)
		Else
			' The defaults are Yes on row 0 (Right) and No on row 1 (Down), so the pair starts out
			' different, as the combo handlers require.
			iSubType = DefTimerCheck
			iSubYes = 0
			iSubNo = 1
			iSubData1 = 0
			iSubData2 = 0
		End If

	End Sub

	Private Sub HScroll1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScroll1.Scroll
		' e.NewValue is the position after the scroll, so the preview shows the value that OK will
		' save.
		iSubData1 = e.NewValue
		Picture1.Invalidate()
	End Sub

	Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint

		Call main.block_change(e.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)

	End Sub
End Class
