' Edits one grid cell at (iX, iY) as a LED block, working on private copies of the shared iType,
' iYes, iNo, iData1 and iData2 values. Load fills those copies from the cell, or with LED defaults
' when the cell holds another type. Activated then shows the copies in four checkboxes and the
' direction combo. Each control change updates the copies and repaints a preview through
' main.block_change. Only OK writes the copies back to the cell; Cancel closes and discards them.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Public Class LedEditForm
    Dim iSubType As Integer
    Dim iSubYes As Integer
    Dim iSubNo As Integer
    Dim iSubData1 As Integer
    Dim iSubData2 As Integer

    ''' <summary>
    ''' Checkbox i stands for bit 2^i of iSubData1.
    ''' </summary>
    Dim checkBoxLed() As CheckBox

    Private Sub ComboYes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboYes.SelectedIndexChanged
        iSubYes = ComboYes.SelectedIndex
        Picture1.Invalidate()
    End Sub

    Private Sub CommandOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandOk.Click
        ' Commits the working copies to the shared arrays for the cell being edited.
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
    Private Sub led_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim i As Integer

        Me.Text = "X=" & iX & " Y=" & iY


        'Initialiser l'état des Leds
        For i = 0 To checkBoxLed.Length - 1
            ' Bit i of iSubData1 sets checkbox i; for example, iSubData1 = 5 checks boxes 0 and 2.
            If iSubData1 And 2 ^ i Then
                checkBoxLed(i).CheckState = CheckState.Checked
            Else
                checkBoxLed(i).CheckState = CheckState.Unchecked
            End If
        Next i

        ' Selects the direction entry whose index equals iSubYes.
        ComboYes.SelectedIndex = iSubYes


        Picture1.Invalidate()
    End Sub


    Private Sub led_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim combTableY As DataTable

        ' On met l'icone sur la forme
        Me.Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & sIconFilename)

        'initialisation du tableau de lien avec les checkbox
        ReDim checkBoxLed(3)

        checkBoxLed(0) = _CheckLed_0
        checkBoxLed(1) = _CheckLed_1
        checkBoxLed(2) = _CheckLed_2
        checkBoxLed(3) = _CheckLed_3

        For i = 0 To checkBoxLed.Length - 1
            AddHandler checkBoxLed(i).Click, AddressOf checkBoxLed_Click
        Next i

        'remplissage de la combobox Yes
        combTableY = New DataTable("combTableY")
        AcceptButton = CommandOk
        CancelButton = CommandCancel


        'combobox Y
        combTableY.Columns.Add("NAME", GetType(String))
        ' The row order sets the stored value: index 0 is Right, 1 Down, 2 Left and 3 Up, and
        ' iSubYes holds that index.
        combTableY.Rows.Add(My.Resources.String_Right.ToString)
        combTableY.Rows.Add(My.Resources.String_Down.ToString)
        combTableY.Rows.Add(My.Resources.String_Left.ToString)
        combTableY.Rows.Add(My.Resources.String_Up.ToString)
        ComboYes.DisplayMember = "NAME"
        ComboYes.DataSource = combTableY

        ' A cell of another type starts as a fresh LED: first direction, iSubNo 1 and no LEDs lit.
        If iType(iX, iY) <> DefLed Then
            iSubType = DefLed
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
    Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        ' Draws the preview from the working copies, so unsaved edits show at once.
        main.block_change(e.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)
    End Sub

    Private Sub checkBoxLed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer

        ' Rebuilds bits 0 to 3 from the boxes and leaves higher bits untouched; for example,
        ' starting from 0, checking box 1 ORs in 2.
        For i = 0 To checkBoxLed.Length - 1
            If checkBoxLed(i).CheckState = CheckState.Checked Then
                iSubData1 = iSubData1 Or (2 ^ i)
            Else
                iSubData1 = iSubData1 And Not (2 ^ i)
            End If
        Next i

        Picture1.Invalidate()
    End Sub


End Class
