' Edits the settings of one analog-type block at grid cell (iX, iY) in a dialog. Load copies the
' cell's stored values from the shared arrays into five working fields, or uses defaults if the
' cell holds another type. Activated unpacks those fields into the combo boxes and number boxes.
' Each control's change handler packs its choice back into the working fields and repaints
' Picture1 from them. OK writes the working fields back to the cell; Cancel closes without
' writing. Each packed Integer holds four inputs, one byte each, with two mode bits above a
' six-bit half-threshold, except that bit 24 of iSubData1 holds the all-conditions flag.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' A dialog form that reads and writes the shared iType, iYes, iNo, iData1 and iData2 arrays only
''' at the cell given by iX and iY.
''' </summary>
Public Class analog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Working copy of the block type. It is set only in Load and written to iType on OK; no
    ''' control changes it.
    ''' </summary>
    Private iSubType As Integer
    ''' <summary>
    ''' Row index chosen in ComboYes. The two direction handlers keep it different from iSubNo.
    ''' </summary>
    Private iSubYes As Integer
    Private iSubNo As Integer
    ''' <summary>
    ''' Packs input 7 (top byte), 6, 5 and 4 (low byte), plus the all-conditions flag in bit 24,
    ''' which leaves input 7 only bits 25-29 for its threshold.
    ''' </summary>
    Private iSubData1 As Integer
    ''' <summary>
    ''' Packs input 3 (top byte), 2, 1 and 0. Each byte has two mode bits above a full six-bit
    ''' half-threshold.
    ''' </summary>
    Private iSubData2 As Integer

    Private Declare Auto Function searchComName Lib "search_devicemanager.dll" (ByRef comName As String) As Integer

    ''' <summary>
    ''' Clears bits 30-31 and stores the selected mode there. Index 0 disables the threshold box but
    ''' leaves its value bits as they were. Example: index 2 gives 2 &lt;&lt; 30 = &amp;H80000000.
    ''' </summary>
    Private Sub ComboCompare7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCompare7.SelectedIndexChanged
        iSubData1 = iSubData1 And &H3FFFFFFF
        If ComboCompare7.SelectedIndex <> 0 Then
            NumericUpDown_Analog7.Enabled = True
            iSubData1 = iSubData1 Or (ComboCompare7.SelectedIndex << 30)
            ' Moves focus to the threshold box, so the value can be typed right after picking a
            ' mode.
            NumericUpDown_Analog7.Focus()
        Else
            NumericUpDown_Analog7.Enabled = False
        End If
        ' Invalidate only schedules Picture1_Paint, which draws from the working fields.
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Same pattern for input 6, with the mode in bits 22-23 of iSubData1.
    ''' </summary>
    Private Sub ComboCompare6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCompare6.SelectedIndexChanged
        iSubData1 = iSubData1 And &HFF3FFFFF
        If ComboCompare6.SelectedIndex <> 0 Then
            NumericUpDown_Analog6.Enabled = True
            iSubData1 = iSubData1 Or (ComboCompare6.SelectedIndex << 22)
            NumericUpDown_Analog6.Focus()
        Else
            NumericUpDown_Analog6.Enabled = False
        End If
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Same pattern for input 5, with the mode in bits 14-15 of iSubData1.
    ''' </summary>
    Private Sub ComboCompare5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCompare5.SelectedIndexChanged
        iSubData1 = iSubData1 And &HFFFF3FFF
        If ComboCompare5.SelectedIndex <> 0 Then
            NumericUpDown_Analog5.Enabled = True
            iSubData1 = iSubData1 Or (ComboCompare5.SelectedIndex << 14)
            NumericUpDown_Analog5.Focus()
        Else
            NumericUpDown_Analog5.Enabled = False
        End If
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Same pattern for input 4, with the mode in bits 6-7 of iSubData1.
    ''' </summary>
    Private Sub ComboCompare4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCompare4.SelectedIndexChanged
        iSubData1 = iSubData1 And &HFFFFFF3F
        If ComboCompare4.SelectedIndex <> 0 Then
            NumericUpDown_Analog4.Enabled = True
            iSubData1 = iSubData1 Or (ComboCompare4.SelectedIndex << 6)
            NumericUpDown_Analog4.Focus()
        Else
            NumericUpDown_Analog4.Enabled = False
        End If
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Same pattern for input 3, with the mode in bits 30-31 of iSubData2.
    ''' </summary>
    Private Sub ComboCompare3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCompare3.SelectedIndexChanged
        iSubData2 = iSubData2 And &H3FFFFFFF
        If ComboCompare3.SelectedIndex <> 0 Then
            NumericUpDown_Analog3.Enabled = True
            iSubData2 = iSubData2 Or (ComboCompare3.SelectedIndex << 30)
            NumericUpDown_Analog3.Focus()
        Else
            NumericUpDown_Analog3.Enabled = False
        End If
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Input 2, with the mode in bits 22-23 of iSubData2.
    ''' </summary>
    Private Sub ComboCompare2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCompare2.SelectedIndexChanged
        iSubData2 = iSubData2 And &HFF3FFFFF
        If ComboCompare2.SelectedIndex <> 0 Then
            NumericUpDown_Analog2.Enabled = True
            iSubData2 = iSubData2 Or (ComboCompare2.SelectedIndex << 22)
            NumericUpDown_Analog2.Focus()
        Else
            NumericUpDown_Analog2.Enabled = False
        End If
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Input 1, with the mode in bits 14-15 of iSubData2.
    ''' </summary>
    Private Sub ComboCompare1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCompare1.SelectedIndexChanged
        iSubData2 = iSubData2 And &HFFFF3FFF
        If ComboCompare1.SelectedIndex <> 0 Then
            NumericUpDown_Analog1.Enabled = True
            iSubData2 = iSubData2 Or (ComboCompare1.SelectedIndex << 14)
            NumericUpDown_Analog1.Focus()
        Else
            NumericUpDown_Analog1.Enabled = False
        End If
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Input 0, with the mode in bits 6-7 of iSubData2.
    ''' </summary>
    Private Sub ComboCompare0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCompare0.SelectedIndexChanged
        iSubData2 = iSubData2 And &HFFFFFF3F
        If ComboCompare0.SelectedIndex <> 0 Then
            NumericUpDown_Analog0.Enabled = True
            iSubData2 = iSubData2 Or (ComboCompare0.SelectedIndex << 6)
            NumericUpDown_Analog0.Focus()
        Else
            NumericUpDown_Analog0.Enabled = False
        End If
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' The clamps keep Value / 2 within 0-50. Writing Value back raises this event again, and that
    ''' second run then passes both checks.
    ''' </summary>
    Private Sub NumericUpDown_Analog7_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_Analog7.ValueChanged
        If NumericUpDown_Analog7.Value > 100 Then NumericUpDown_Analog7.Value = 100
        If NumericUpDown_Analog7.Value < 0 Then NumericUpDown_Analog7.Value = 0
        ' &HC1FFFFFF clears only bits 25-29, so the mode bits and the bit 24 flag survive.
        iSubData1 = iSubData1 And &HC1FFFFFF
        ' Steps of 4 keep Value / 2 even; the mask drops bit 24 from a typed value whose half is
        ' odd. Example: 60 / 2 = 30, and 30 << 24 = &H1E000000.
        iSubData1 = iSubData1 Or (((NumericUpDown_Analog7.Value / 2) << 24) And &H3E000000)
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Stores Value / 2 in bits 16-21. Example: 100 gives 50 &lt;&lt; 16 = &amp;H320000. The
    ''' Decimal half is converted to an integer for the shift, so an odd value is rounded, not kept
    ''' as a half.
    ''' </summary>
    Private Sub NumericUpDown_Analog6_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_Analog6.ValueChanged
        If NumericUpDown_Analog6.Value > 100 Then NumericUpDown_Analog6.Value = 100
        If NumericUpDown_Analog6.Value < 0 Then NumericUpDown_Analog6.Value = 0
        ' &HFFC0FFFF clears only bits 16-21, leaving the mode bits 22-23 in place.
        iSubData1 = iSubData1 And &HFFC0FFFF
        iSubData1 = iSubData1 Or ((NumericUpDown_Analog6.Value / 2) << 16)
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Stores Value / 2 in bits 8-13. Example: 40 gives 20 &lt;&lt; 8 = &amp;H1400.
    ''' </summary>
    Private Sub NumericUpDown_Analog5_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_Analog5.ValueChanged
        If NumericUpDown_Analog5.Value > 100 Then NumericUpDown_Analog5.Value = 100
        If NumericUpDown_Analog5.Value < 0 Then NumericUpDown_Analog5.Value = 0
        iSubData1 = iSubData1 And &HFFFFC0FF
        iSubData1 = iSubData1 Or ((NumericUpDown_Analog5.Value / 2) << 8)
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' The low field needs no shift. Example: 100 gives 50 = &amp;H32, which fits the six bits of
    ''' &amp;H3F.
    ''' </summary>
    Private Sub NumericUpDown_Analog4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_Analog4.ValueChanged
        If NumericUpDown_Analog4.Value > 100 Then NumericUpDown_Analog4.Value = 100
        If NumericUpDown_Analog4.Value < 0 Then NumericUpDown_Analog4.Value = 0
        iSubData1 = iSubData1 And &HFFFFFFC0
        iSubData1 = iSubData1 Or (NumericUpDown_Analog4.Value / 2)
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Unlike input 7, this top field has all six bits 24-29, since iSubData2 carries no flag in
    ''' bit 24.
    ''' </summary>
    Private Sub NumericUpDown_Analog3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_Analog3.ValueChanged
        If NumericUpDown_Analog3.Value > 100 Then NumericUpDown_Analog3.Value = 100
        If NumericUpDown_Analog3.Value < 0 Then NumericUpDown_Analog3.Value = 0
        iSubData2 = iSubData2 And &HC0FFFFFF
        iSubData2 = iSubData2 Or ((NumericUpDown_Analog3.Value / 2) << 24)
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Input 2, with its half-threshold in bits 16-21 of iSubData2.
    ''' </summary>
    Private Sub NumericUpDown_Analog2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_Analog2.ValueChanged
        If NumericUpDown_Analog2.Value > 100 Then NumericUpDown_Analog2.Value = 100
        If NumericUpDown_Analog2.Value < 0 Then NumericUpDown_Analog2.Value = 0
        iSubData2 = iSubData2 And &HFFC0FFFF
        iSubData2 = iSubData2 Or ((NumericUpDown_Analog2.Value / 2) << 16)
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Input 1, with its half-threshold in bits 8-13 of iSubData2.
    ''' </summary>
    Private Sub NumericUpDown_Analog1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_Analog1.ValueChanged
        If NumericUpDown_Analog1.Value > 100 Then NumericUpDown_Analog1.Value = 100
        If NumericUpDown_Analog1.Value < 0 Then NumericUpDown_Analog1.Value = 0
        iSubData2 = iSubData2 And &HFFFFC0FF
        iSubData2 = iSubData2 Or ((NumericUpDown_Analog1.Value / 2) << 8)
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Input 0, with its half-threshold in the low six bits of iSubData2, unshifted.
    ''' </summary>
    Private Sub NumericUpDown_Analog0_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_Analog0.ValueChanged
        If NumericUpDown_Analog0.Value > 100 Then NumericUpDown_Analog0.Value = 100
        If NumericUpDown_Analog0.Value < 0 Then NumericUpDown_Analog0.Value = 0
        iSubData2 = iSubData2 And &HFFFFFFC0
        iSubData2 = iSubData2 Or (NumericUpDown_Analog0.Value / 2)
        Picture1.Invalidate()
    End Sub

    ''' <summary>
    ''' Copies both directions only when both boxes have a selection and they differ, so iSubYes and
    ''' iSubNo never become equal here. Choosing the same direction in both keeps the last distinct
    ''' pair.
    ''' </summary>
    Private Sub ComboYes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboYes.SelectedIndexChanged
        If ComboNo.SelectedIndex <> -1 And ComboYes.SelectedIndex <> -1 Then
            If ComboNo.SelectedIndex <> ComboYes.SelectedIndex Then
                iSubNo = ComboNo.SelectedIndex
                iSubYes = ComboYes.SelectedIndex
            End If
        End If
        Picture1.Invalidate()
    End Sub

    ''' <summary>
    ''' Same rule as ComboYes, so either box may be changed first.
    ''' </summary>
    Private Sub ComboNo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboNo.SelectedIndexChanged
        If ComboNo.SelectedIndex <> -1 And ComboYes.SelectedIndex <> -1 Then
            If ComboNo.SelectedIndex <> ComboYes.SelectedIndex Then
                iSubNo = ComboNo.SelectedIndex
                iSubYes = ComboYes.SelectedIndex
            End If
        End If
        Picture1.Invalidate()
    End Sub
    ''' <summary>
    ''' Puts the selected index, 0 or 1 from the two-row table, into bit 24. Clearing the bit first
    ''' keeps an earlier 1 from sticking.
    ''' </summary>
    Private Sub ComboAllCondition_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboAllCondition.SelectedIndexChanged
        iSubData1 = iSubData1 And &HFEFFFFFF
        iSubData1 = iSubData1 Or (ComboAllCondition.SelectedIndex << 24)
        Picture1.Invalidate()
    End Sub

    ''' <summary>
    ''' Writes all five working values to the cell at (iX, iY) and then closes. This handler is the
    ''' only one here that changes the shared arrays.
    ''' </summary>
    Private Sub CommandOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandOk.Click
        iType(iX, iY) = iSubType
        iYes(iX, iY) = iSubYes
        iNo(iX, iY) = iSubNo
        iData1(iX, iY) = iSubData1
        iData2(iX, iY) = iSubData2

        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without writing, so every change since Load is dropped.
    ''' </summary>
    Private Sub CommandCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every activation, not just the first, and rebuilds all controls from the working
    ''' fields. The handlers it triggers write the same bits back, so the fields survive the round
    ''' trip except where a value out of range is cleared.
    ''' </summary>
    Private Sub analog_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Dim Min_Top As Integer = 3
        Dim Max_Top As Integer = 75
        ' The title shows the cell coordinates.
        Me.Text = "X=" + CStr(iX) + " Y=" + CStr(iY)

        ' Small bodies show only inputs 0-3 and lift them to Min_Top. MC and OMNI show all eight
        ' inputs, with inputs 0-3 placed lower at Max_Top. Any other body type leaves the layout
        ' as it was.
        Select Case sBODY_TYPE
            Case BODY_TYPE_MINI, BODY_TYPE_RACER, BODY_TYPE_RACERA
                Me.ComboCompare7.Visible = False
                Me.ComboCompare6.Visible = False
                Me.ComboCompare5.Visible = False
                Me.ComboCompare4.Visible = False
                Me.NumericUpDown_Analog7.Visible = False
                Me.NumericUpDown_Analog6.Visible = False
                Me.NumericUpDown_Analog5.Visible = False
                Me.NumericUpDown_Analog4.Visible = False
                Me.Label_Analog7.Visible = False
                Me.Label_Analog6.Visible = False
                Me.Label_Analog5.Visible = False
                Me.Label_Analog4.Visible = False
                Me.LabelCompare2.Visible = False
                Me.LabelAnalog2.Visible = False
                ' Each input column keeps its label, combo and number box at offsets 0, 16 and 43
                ' from the row top.
                Me.Label_Analog3.Top = Min_Top + 0
                Me.ComboCompare3.Top = Min_Top + 16
                Me.NumericUpDown_Analog3.Top = Min_Top + 43
                Me.Label_Analog2.Top = Min_Top + 0
                Me.ComboCompare2.Top = Min_Top + 16
                Me.NumericUpDown_Analog2.Top = Min_Top + 43

                Me.Label_Analog1.Top = Min_Top + 0
                Me.ComboCompare1.Top = Min_Top + 16
                Me.NumericUpDown_Analog1.Top = Min_Top + 43
                Me.Label_Analog0.Top = Min_Top + 0
                Me.ComboCompare0.Top = Min_Top + 16
                Me.NumericUpDown_Analog0.Top = Min_Top + 43
            Case BODY_TYPE_MC, BODY_TYPE_OMNI
                Me.ComboCompare7.Visible = True
                Me.ComboCompare6.Visible = True
                Me.ComboCompare5.Visible = True
                Me.ComboCompare4.Visible = True
                Me.NumericUpDown_Analog7.Visible = True
                Me.NumericUpDown_Analog6.Visible = True
                Me.NumericUpDown_Analog5.Visible = True
                Me.NumericUpDown_Analog4.Visible = True
                Me.Label_Analog7.Visible = True
                Me.Label_Analog6.Visible = True
                Me.Label_Analog5.Visible = True
                Me.Label_Analog4.Visible = True
                Me.LabelCompare2.Visible = True
                Me.LabelAnalog2.Visible = True
                Me.Label_Analog3.Top = Max_Top + 0
                Me.ComboCompare3.Top = Max_Top + 16
                Me.NumericUpDown_Analog3.Top = Max_Top + 43
                Me.Label_Analog2.Top = Max_Top + 0
                Me.ComboCompare2.Top = Max_Top + 16
                Me.NumericUpDown_Analog2.Top = Max_Top + 43

                Me.Label_Analog1.Top = Max_Top + 0
                Me.ComboCompare1.Top = Max_Top + 16
                Me.NumericUpDown_Analog1.Top = Max_Top + 43
                Me.Label_Analog0.Top = Max_Top + 0
                Me.ComboCompare0.Top = Max_Top + 16
                Me.NumericUpDown_Analog0.Top = Max_Top + 43

        End Select

        ' The combos are set before the number boxes, and their handlers set each box's Enabled
        ' state from the stored mode. The Long literal widens the value before the shift, so the
        ' result is 0-3 and not a negative, sign-extended number.
        ComboCompare7.SelectedIndex = (iSubData1 And &HC0000000L) >> 30
        ' &HC00000 is positive as an Integer, so the lower fields need no Long literal.
        ComboCompare6.SelectedIndex = (iSubData1 And &HC00000) >> 22
        ComboCompare5.SelectedIndex = (iSubData1 And &HC000) >> 14
        ComboCompare4.SelectedIndex = (iSubData1 And &HC0) >> 6

        ComboCompare3.SelectedIndex = (iSubData2 And &HC0000000L) >> 30
        ComboCompare2.SelectedIndex = (iSubData2 And &HC00000) >> 22
        ComboCompare1.SelectedIndex = (iSubData2 And &HC000) >> 14
        ComboCompare0.SelectedIndex = (iSubData2 And &HC0) >> 6

        ' This mask drops bit 24 (the any/all flag), so the result is already twice the stored
        ' half-value's upper part. Example: a field of 25 (bit 24 set) gives 24 and shows as 48.
        ' A half-value above 50 is out of range; 50 itself is a threshold of 100.
        If ((iSubData1 And &H3E000000) >> 24) > 50 Then
            ' &H1FFFFFF clears bits 25-31, the mode included, but keeps the bit 24 flag.
            iSubData1 = iSubData1 And &H1FFFFFF
        End If
        If ((iSubData1 And &H3F0000) >> 16) > 50 Then
            ' A half-value above 50 clears the whole byte of this input, mode bits included.
            iSubData1 = iSubData1 And &HFF00FFFF
        End If
        If ((iSubData1 And &H3F00) >> 8) > 50 Then
            iSubData1 = iSubData1 And &HFFFF00FF
        End If
        ' The low field needs no shift. A stored 51-63 clears the whole low byte.
        If ((iSubData1 And &H3F) > 50) Then
            iSubData1 = iSubData1 And &HFFFFFF00
        End If
        ' In iSubData2 the top field uses all six bits 24-29, and a value out of range clears the
        ' whole top byte.
        If ((iSubData2 And &H3F000000) >> 24) > 50 Then
            iSubData2 = iSubData2 And &HFFFFFF
        End If
        If ((iSubData2 And &H3F0000) >> 16) > 50 Then
            iSubData2 = iSubData2 And &HFF00FFFF
        End If
        If ((iSubData2 And &H3F00) >> 8) > 50 Then
            iSubData2 = iSubData2 And &HFFFF00FF
        End If
        If ((iSubData2 And &H3F) > 50) Then
            iSubData2 = iSubData2 And &HFFFFFF00
        End If
        ' Setting each Value runs its ValueChanged handler, which writes Value / 2 back. Example:
        ' a stored 30 shows as 60 and is written back as 30, so the bits are unchanged.
        NumericUpDown_Analog7.Value = ((iSubData1 And &H3E000000) >> 24) * 2
        NumericUpDown_Analog6.Value = ((iSubData1 And &H3F0000) >> 16) * 2
        NumericUpDown_Analog5.Value = ((iSubData1 And &H3F00) >> 8) * 2
        NumericUpDown_Analog4.Value = ((iSubData1 And &H3F)) * 2

        NumericUpDown_Analog3.Value = ((iSubData2 And &H3F000000) >> 24) * 2
        NumericUpDown_Analog2.Value = ((iSubData2 And &H3F0000) >> 16) * 2
        NumericUpDown_Analog1.Value = ((iSubData2 And &H3F00) >> 8) * 2
        NumericUpDown_Analog0.Value = ((iSubData2 And &H3F)) * 2

        ' ComboYes is set before ComboNo. Load cleared both boxes to -1 for this order.
        ComboYes.SelectedIndex = iSubYes
        ComboNo.SelectedIndex = iSubNo

        ' Bit 24 gives index 0 or 1 in the two-row table, and the handler rewrites the same bit.
        ComboAllCondition.SelectedIndex = (iSubData1 And &H1000000) >> 24
        Picture1.Invalidate()
    End Sub

    ''' <summary>
    ''' Runs before the first Activated. It binds every combo to its own one-column table, then
    ''' fills the working fields that Activated reads.
    ''' </summary>
    Private Sub analog_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The icon path is the application folder joined directly with sIconFilename; no separator
        ' is added here.
        Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & sIconFilename)

        Dim combTableY As New DataTable("combTableY")
        Dim combTablen As New DataTable("combTablen")
        Dim combTableComp7 As New DataTable("combTableComp7")
        Dim combTableComp6 As New DataTable("combTableComp6")
        Dim combTableComp5 As New DataTable("combTableComp5")
        Dim combTableComp4 As New DataTable("combTableComp4")
        Dim combTableComp3 As New DataTable("combTableComp3")
        Dim combTableComp2 As New DataTable("combTableComp2")
        Dim combTableComp1 As New DataTable("combTableComp1")
        Dim combTableComp0 As New DataTable("combTableComp0")
        Dim combTableAllCondition As New DataTable("combTableAllCondition")

        ' Enter triggers OK and Esc triggers Cancel.
        Me.AcceptButton = CommandOk
        Me.CancelButton = CommandCancel

        ' The row order sets the stored index: 0 Right, 1 Down, 2 Left, 3 Up. Each box gets its
        ' own table, because two combos bound to one table would move their selections together.
        combTableY.Columns.Add("NAME", GetType(String))
        combTableY.Rows.Add(New Object() {My.Resources.String_Right.ToString})
        combTableY.Rows.Add(New Object() {My.Resources.String_Down.ToString})
        combTableY.Rows.Add(New Object() {My.Resources.String_Left.ToString})
        combTableY.Rows.Add(New Object() {My.Resources.String_Up.ToString})
        ComboYes.DisplayMember = "NAME"
        ComboYes.DataSource = combTableY

        combTablen.Columns.Add("NAME", GetType(String))
        combTablen.Rows.Add(New Object() {My.Resources.String_Right.ToString})
        combTablen.Rows.Add(New Object() {My.Resources.String_Down.ToString})
        combTablen.Rows.Add(New Object() {My.Resources.String_Left.ToString})
        combTablen.Rows.Add(New Object() {My.Resources.String_Up.ToString})
        ComboNo.DisplayMember = "NAME"
        ComboNo.DataSource = combTablen

        ' The row order gives the mode values stored in each two-bit field: 0 invalid with the box
        ' disabled, 1 greater, 2 less.
        combTableComp7.Columns.Add("NAME", GetType(String))
        combTableComp7.Rows.Add(New Object() {My.Resources.String_Invalid.ToString})
        combTableComp7.Rows.Add(New Object() {My.Resources.String_Greater.ToString})
        combTableComp7.Rows.Add(New Object() {My.Resources.String_Less.ToString})
        ComboCompare7.DisplayMember = "NAME"
        ComboCompare7.DataSource = combTableComp7

        combTableComp6.Columns.Add("NAME", GetType(String))
        combTableComp6.Rows.Add(New Object() {My.Resources.String_Invalid.ToString})
        combTableComp6.Rows.Add(New Object() {My.Resources.String_Greater.ToString})
        combTableComp6.Rows.Add(New Object() {My.Resources.String_Less.ToString})
        ComboCompare6.DisplayMember = "NAME"
        ComboCompare6.DataSource = combTableComp6

        combTableComp5.Columns.Add("NAME", GetType(String))
        combTableComp5.Rows.Add(New Object() {My.Resources.String_Invalid.ToString})
        combTableComp5.Rows.Add(New Object() {My.Resources.String_Greater.ToString})
        combTableComp5.Rows.Add(New Object() {My.Resources.String_Less.ToString})
        ComboCompare5.DisplayMember = "NAME"
        ComboCompare5.DataSource = combTableComp5

        combTableComp4.Columns.Add("NAME", GetType(String))
        combTableComp4.Rows.Add(New Object() {My.Resources.String_Invalid.ToString})
        combTableComp4.Rows.Add(New Object() {My.Resources.String_Greater.ToString})
        combTableComp4.Rows.Add(New Object() {My.Resources.String_Less.ToString})
        ComboCompare4.DisplayMember = "NAME"
        ComboCompare4.DataSource = combTableComp4

        combTableComp3.Columns.Add("NAME", GetType(String))
        combTableComp3.Rows.Add(New Object() {My.Resources.String_Invalid.ToString})
        combTableComp3.Rows.Add(New Object() {My.Resources.String_Greater.ToString})
        combTableComp3.Rows.Add(New Object() {My.Resources.String_Less.ToString})
        ComboCompare3.DisplayMember = "NAME"
        ComboCompare3.DataSource = combTableComp3

        combTableComp2.Columns.Add("NAME", GetType(String))
        combTableComp2.Rows.Add(New Object() {My.Resources.String_Invalid.ToString})
        combTableComp2.Rows.Add(New Object() {My.Resources.String_Greater.ToString})
        combTableComp2.Rows.Add(New Object() {My.Resources.String_Less.ToString})
        ComboCompare2.DisplayMember = "NAME"
        ComboCompare2.DataSource = combTableComp2

        combTableComp1.Columns.Add("NAME", GetType(String))
        combTableComp1.Rows.Add(New Object() {My.Resources.String_Invalid.ToString})
        combTableComp1.Rows.Add(New Object() {My.Resources.String_Greater.ToString})
        combTableComp1.Rows.Add(New Object() {My.Resources.String_Less.ToString})
        ComboCompare1.DisplayMember = "NAME"
        ComboCompare1.DataSource = combTableComp1

        combTableComp0.Columns.Add("NAME", GetType(String))
        combTableComp0.Rows.Add(New Object() {My.Resources.String_Invalid.ToString})
        combTableComp0.Rows.Add(New Object() {My.Resources.String_Greater.ToString})
        combTableComp0.Rows.Add(New Object() {My.Resources.String_Less.ToString})
        ComboCompare0.DisplayMember = "NAME"
        ComboCompare0.DataSource = combTableComp0

        ' Index 0 or 1 of this table becomes bit 24 of iSubData1.
        combTableAllCondition.Columns.Add("NAME", GetType(String))
        combTableAllCondition.Rows.Add(New Object() {My.Resources.String82.ToString})
        combTableAllCondition.Rows.Add(New Object() {My.Resources.String83.ToString})
        ComboAllCondition.DisplayMember = "NAME"
        ComboAllCondition.DataSource = combTableAllCondition


        ' On the first activation ComboYes is then assigned while ComboNo is still -1, so it
        ' copies no pair. The ComboNo assignment after it copies iSubYes and iSubNo back unchanged
        ' instead of pairing with the index 0 left by binding.
        ComboYes.SelectedIndex = -1
        ComboNo.SelectedIndex = -1
        ' The fields are set after all binding, so anything the handlers wrote during binding is
        ' overwritten. A cell that is not already analog starts from defaults: Right for yes, Down
        ' for no, and all inputs zero (mode invalid, threshold 0).
        If iType(iX, iY) <> DefAnalog Then
            iSubType = DefAnalog
            iSubYes = 0
            iSubNo = 1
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
    ''' <summary>
    ''' Every change handler invalidates Picture1, so this redraws it from the working fields
    ''' through main.block_change at origin (0, 0). The stored arrays are not read here.
    ''' </summary>
    Private Sub Picture1_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        main.block_change(eventArgs.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)
    End Sub

End Class
