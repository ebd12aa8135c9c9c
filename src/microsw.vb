''' <summary>
''' Dialog that edits the microswitch block at grid cell (iX, iY). Load fills three combo boxes and
''' copies the cell into private working fields, or uses defaults if the cell holds another block
''' type. Activated, which follows Load, pushes those fields into the combos. Each combo change
''' updates the fields and repaints a preview through main.block_change. OK copies the fields back
''' into the shared arrays, while Cancel closes and leaves the grid untouched.
''' </summary>
Public Class microsw
    ''' <summary>
    ''' Working copy of the cell; edits change only these fields until OK is pressed.
    ''' </summary>
    Dim iSubType As Integer
    Dim iSubYes As Integer
    Dim iSubNo As Integer
    Dim iSubData1 As Integer
    Dim iSubData2 As Integer

    Private Sub ComboCompare_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboCompare.SelectedIndexChanged
        iSubData1 = ComboCompare.SelectedIndex
        Picture1.Invalidate()
    End Sub

    Private Sub ComboYes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboYes.SelectedIndexChanged
        ' A Yes/No pair is accepted only when both combos have a selection and they differ. For
        ' example, with Yes=Right (0) and No=Down (1), choosing Right in No compares 0 with 0, so
        ' iSubNo stays 1. Both indices are copied, so one change refreshes the whole pair.
        If ComboNo.SelectedIndex <> -1 And _
           ComboYes.SelectedIndex <> -1 Then
            If ComboNo.SelectedIndex <> ComboYes.SelectedIndex Then
                iSubNo = ComboNo.SelectedIndex
                iSubYes = ComboYes.SelectedIndex
            End If
        End If
        Picture1.Invalidate()
    End Sub

    Private Sub ComboNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboNo.SelectedIndexChanged
        ' Mirrors the ComboYes rule, so both exits can never be stored with the same direction.
        If ComboNo.SelectedIndex <> -1 And _
           ComboYes.SelectedIndex <> -1 Then
            If ComboNo.SelectedIndex <> ComboYes.SelectedIndex Then
                iSubNo = ComboNo.SelectedIndex
                iSubYes = ComboYes.SelectedIndex
            End If
        End If
        Picture1.Invalidate()
    End Sub

    Private Sub CommandOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandOk.Click
        ' All five fields are committed together, replacing whatever block type was at this cell.
        iType(iX, iY) = iSubType
        iYes(iX, iY) = iSubYes
        iNo(iX, iY) = iSubNo
        iData1(iX, iY) = iSubData1
        iData2(iX, iY) = iSubData2
        Close()
    End Sub

    Private Sub CommandCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandCancel.Click
        Close()
    End Sub

    Private Sub microsw_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Text = "X=" & iX & " Y=" & iY
        ' On first activation ComboNo is still -1 from Load, so setting ComboYes is skipped by its
        ' handler. Setting ComboNo next finds both indices valid and stores the pair.
        ComboCompare.SelectedIndex = iSubData1
        ComboYes.SelectedIndex = iSubYes
        ComboNo.SelectedIndex = iSubNo
        Picture1.Invalidate()
    End Sub

    Private Sub microsw_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & sIconFilename)

        Dim combTableY As New DataTable("combTableY")
        Dim combTableN As New DataTable("combTableN")
        Dim combTableComp As New DataTable("combTableC")

        ' Enter triggers OK, and Escape triggers Cancel.
        AcceptButton = CommandOk
        CancelButton = CommandCancel
        '矢印向き
        combTableY.Columns.Add("NAME", GetType(String))
        combTableY.Rows.Add(My.Resources.String_Right.ToString)
        combTableY.Rows.Add(My.Resources.String_Down.ToString)
        combTableY.Rows.Add(My.Resources.String_Left.ToString)
        combTableY.Rows.Add(My.Resources.String_Up.ToString)
        ComboYes.DisplayMember = "NAME"
        ComboYes.DataSource = combTableY

        combTableN.Columns.Add("NAME", GetType(String))
        combTableN.Rows.Add(My.Resources.String_Right.ToString)
        combTableN.Rows.Add(My.Resources.String_Down.ToString)
        combTableN.Rows.Add(My.Resources.String_Left.ToString)
        combTableN.Rows.Add(My.Resources.String_Up.ToString)
        ComboNo.DisplayMember = "NAME"
        ComboNo.DataSource = combTableN

        ' Row order sets iSubData1: index 0 is OFF and index 1 is ON.
        combTableComp.Columns.Add("NAME", GetType(String))
        combTableComp.Rows.Add(My.Resources.String_OFF.ToString)
        combTableComp.Rows.Add(My.Resources.String_ON.ToString)
        ComboCompare.DisplayMember = "NAME"
        ComboCompare.DataSource = combTableComp

        ComboYes.SelectedIndex = -1         'うまくコンボボックスの中の文字が表示しないため追加する
        ComboNo.SelectedIndex = -1         'うまく表示しないため追加する

        ' A cell of any other type starts as Yes exit right (0), No exit down (1), switch OFF.
        If iType(iX, iY) <> DefMicrosw Then
            iSubType = DefMicrosw
            iSubYes = 0
            iSubNo = 1
            iSubData1 = 0 'OFF
            iSubData2 = 0
        Else
            iSubType = iType(iX, iY)
            iSubYes = iYes(iX, iY)
            iSubNo = iNo(iX, iY)
            iSubData1 = iData1(iX, iY)
            iSubData2 = iData2(iX, iY)
        End If
    End Sub
    '----
    '  画面のリフレッシュ
    '----

    Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        ' The preview is drawn at the picture's origin from the working fields, so it shows
        ' uncommitted edits.
        main.block_change(e.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)

    End Sub

End Class
